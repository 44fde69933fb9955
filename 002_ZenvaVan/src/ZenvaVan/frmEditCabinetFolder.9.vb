' Manages the profile section of the folder edit form. FillFolderProfile builds the shared
' dtfolprof table of all profiles and binds it to the grid. It then ticks the Add and Default
' boxes from the folder's profile template and picks the radio option that matches where that
' template came from. ProfileData rebuilds the same rows and re-ticks them when the template
' source changes, driven by the radio group, the template lookup and the template box. Flags such
' as blnShowLookUp, blndefa and blnProfSettingCheck decide whether programmatic changes reach the
' change handlers and the Apply button. The remaining handlers clear the audit, profile and access
' template choices and grow the template boxes to fit their text.
Imports DevExpress.XtraEditors
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.Sql
Imports System.Drawing
Imports Microsoft.Win32
Imports Interop.Shell32
Imports DevExpress.XtraVerticalGrid
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer
Imports DevExpress.XtraPrinting.BarCode.Native.PDF417.Internal
Imports DevExpress.Utils
Imports DevExpress.XtraVerticalGrid.Events
Imports DevExpress.Utils.Drawing
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Mask
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Fill Profile"

    ''' <summary>
    ''' Runs once per form instance: it adds columns to the shared dtfolprof table, so a second call
    ''' would fail on duplicate column names. The grid is bound before rows are added, and the
    ''' template matching further down reads grid row handles rather than the table, so it depends
    ''' on this binding.
    ''' </summary>
    Private Sub FillFolderProfile()
        Try
            Dim stSQL As String
            Dim drowProfile As DataRow
            Dim intProfileCount As Integer

            chkSubsettingProfile.Visible = True
            Dim ds_Add As New DataSet

            ' Add and Default hold "1"/"0" strings rather than Booleans so they match the check
            ' editors' ValueChecked and ValueUnchecked below and the DEFAULTPROFILE values read
            ' from the database.
            Dim arrDataColumn(5) As DataColumn
            arrDataColumn(0) = New DataColumn("colAdd", Type.GetType("System.String"))
            arrDataColumn(1) = New DataColumn("colProfId", Type.GetType("System.String"))
            arrDataColumn(2) = New DataColumn("colProfNm", Type.GetType("System.String"))
            arrDataColumn(3) = New DataColumn("colProfDesc", Type.GetType("System.String"))
            arrDataColumn(4) = New DataColumn("colDefault", Type.GetType("System.String"))
            dtfolprof.Columns.AddRange(arrDataColumn)
            ' Adding the table to ds_Add makes that DataSet its owner; a DataTable can belong to
            ' only one DataSet at a time.
            ds_Add.Tables.Add(dtfolprof)
            gdProfile.DataSource = dtfolprof

            Dim dtProfile As DataTable
            dtProfile = objDB.cmdDataTable("select profileid, profilename, profiledesc from profile")
            ' Every profile starts unticked in both Add and Default; the template lookups below
            ' tick the ones that belong.
            For intProfileCount = 0 To dtProfile.Rows.Count - 1

                drowProfile = dtfolprof.NewRow()
                drowProfile(0) = "0"
                drowProfile(1) = dtProfile.Rows(intProfileCount).Item(0)
                drowProfile(2) = dtProfile.Rows(intProfileCount).Item(1)
                drowProfile(3) = dtProfile.Rows(intProfileCount).Item(2)
                drowProfile(4) = "0"
                dtfolprof.Rows.Add(drowProfile)
            Next
            dtProfile.Dispose()

            ' Both check editors map "1" to checked and "0" to unchecked, and show a DBNull cell
            ' as a grayed box instead of failing on it.
            rpiChkbox = New RepositoryItemCheckEdit
            rpiChkbox.CheckStyle = CType(-1, CheckStyles)
            rpiChkbox.NullStyle = StyleIndeterminate.Grayed
            rpiChkbox.ValueChecked = "1"
            rpiChkbox.ValueUnchecked = "0"
            rpiChkbox.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiChkbox)
            gvProfile.Columns("colDefault").ColumnEdit = rpiChkbox

            rpiAddChkbox = New RepositoryItemCheckEdit
            rpiAddChkbox.NullStyle = StyleIndeterminate.Grayed
            rpiAddChkbox.ValueChecked = "1"
            rpiAddChkbox.ValueUnchecked = "0"
            rpiAddChkbox.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiAddChkbox)
            gvProfile.Columns("colAdd").ColumnEdit = rpiAddChkbox

            ' Columns are addressed by position here, which follows the order of arrDataColumn: 0
            ' Add, 1 hidden ID, 2 name, 3 description, 4 Default.
            gvProfile.Columns(0).Caption = "Add"
            gvProfile.Columns(1).Visible = False
            gvProfile.Columns(2).Caption = "Profile"
            gvProfile.Columns(3).Caption = "Description"
            gvProfile.Columns(4).Caption = "Default"

            ' Only Add and Default stay editable; name and description come from the profile
            ' table.
            gvProfile.Columns(2).OptionsColumn.AllowEdit = False
            gvProfile.Columns(3).OptionsColumn.AllowEdit = False

            gvProfile.Columns(0).Width = 35
            gvProfile.Columns(2).Width = 100
            gvProfile.Columns(3).Width = 175
            gvProfile.Columns(4).Width = 50

            ' Sorting is offered only on the profile name column.
            gvProfile.OptionsCustomization.AllowSort = True
            gvProfile.Columns(0).OptionsColumn.AllowSort = DefaultBoolean.False
            gvProfile.Columns(2).OptionsColumn.AllowSort = DefaultBoolean.True
            gvProfile.Columns(3).OptionsColumn.AllowSort = DefaultBoolean.False
            gvProfile.Columns(4).OptionsColumn.AllowSort = DefaultBoolean.False

            Dim intProfCount As Integer
            Dim intCount As Integer
            Dim intQueryCount As Integer
            Dim blnGetUserProfileTemplate As Boolean

            ' With no template ID the grid keeps every profile unticked and no radio option is
            ' chosen.
            If ProfileTId Is Nothing Then
                Exit Sub
            End If

            ' Single quotes are doubled before the ID is embedded in the SQL text. A true
            ' USERTEMPLATE marks a template saved by a user, which picks the first of the three
            ' display modes below.
            stSQL = "select USERTEMPLATE FROM TEMPLATEMASTER WHERE TEMPLATEID ='" & Replace(ProfileTId, "'", "''") & "'"
            blnGetUserProfileTemplate = objDB.cmdExecuteScalar(stSQL, False)
            ' Three cases: a user template selects option 2, an ID equal to ParentProfTID selects
            ' option 0 (parent folder's profile), and any other ID selects option 1. Options 0 and
            ' 1 are set while blnShowLookUp is True, so the radio handler runs its normal path for
            ' them if the index actually changes.
            If blnGetUserProfileTemplate = True Then
                ' blnShowLookUp is cleared so that the SelectedIndexChanged handler, if setting
                ' index 2 fires it, consumes the flag and returns instead of opening the template
                ' list; the flag is set back to True afterwards whether or not the event fired.
                blnShowLookUp = False
                'Particular user Template
                rdoProfileOption.SelectedIndex = 2
                ' The template's ID goes into the box's Tag and its name into its text; the radio
                ' group and lookup are hidden and the grid is locked, so the template can only be
                ' removed with the box's button.
                pbxDeletePT.Tag = ProfileTId
                pbxDeletePT.Text = objDB.cmdExecuteScalar("Select TEMPNAME FROM TEMPLATEMASTER WHERE TEMPLATEID = '" & Replace(ProfileTId, "'", "''") & "'", False)
                lblPTTitle.Visible = True
                pbxDeletePT.Visible = True
                pbxDeletePT.Visible = True
                rdoProfileOption.Visible = False
                lkupProfieTemplate.Visible = False
                blnShowLookUp = True
                gdProfile.Enabled = False
            ElseIf ProfileTId = ParentProfTID Then
                'Parent Folders Profile
                rdoProfileOption.SelectedIndex = 0
                lblPTTitle.Visible = False
                pbxDeletePT.Visible = False
                pbxDeletePT.Visible = False
                rdoProfileOption.Visible = True

            Else
                'Particular folderTemplate
                rdoProfileOption.SelectedIndex = 1
            End If

            ' The join to PROFILE applies only template rows whose profile still exists. Each row
            ' is matched to a grid row by colProfId, ticking Add, and also Default when
            ' DEFAULTPROFILE is "1"; intCount counts the matches. Matching by ID means the grid's
            ' sort order does not matter.
            dtProfile = objDB.cmdDataTable("select PT.PROFILEID, PR.PROFILENAME,PT.DEFAULTPROFILE FROM  PROFILETEMPLATE PT,PROFILE PR WHERE PT.PROFILEID = PR.PROFILEID AND   PT.PROFTEMPID = '" & Replace(ProfileTId, "'", "''") & "' ORDER BY PT.PROFILEID")

            intCount = 0
            For intProfCount = 0 To dtProfile.Rows.Count - 1

                For intQueryCount = 0 To gvProfile.RowCount - 1
                    If gvProfile.GetRowCellValue(intQueryCount, gvProfile.Columns.Item("colProfId")) = dtProfile.Rows(intProfCount).Item("PROFILEID") Then
                        intCount += 1
                        gvProfile.SetRowCellValue(intQueryCount, gvProfile.Columns.Item("colAdd"), "1")
                        If dtProfile.Rows(intProfCount).Item("DEFAULTPROFILE") = "1" Then
                            gvProfile.SetRowCellValue(intQueryCount, gvProfile.Columns.Item("colDefault"), "1")
                        End If
                    End If
                Next

            Next
            dtProfile.Dispose()

            ' If the template matched no grid row, for example an empty template, profile PF0001
            ' is ticked both as added and as default, so one profile is selected whenever PF0001
            ' exists.
            If intCount = 0 Then
                dtProfile = objDB.cmdDataTable("select profileid, profilename, profiledesc from profile where profileid='PF0001' ")
                For intProfCount = 0 To dtProfile.Rows.Count - 1

                    For intQueryCount = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(intQueryCount, gvProfile.Columns.Item("colProfId")) = dtProfile.Rows(intProfCount).Item("PROFILEID") Then
                            gvProfile.SetRowCellValue(intQueryCount, gvProfile.Columns.Item("colAdd"), "1")
                            gvProfile.SetRowCellValue(intQueryCount, gvProfile.Columns.Item("colDefault"), "1")
                        End If
                    Next

                Next
                dtProfile.Dispose()
            End If

        Catch ex As Exception
            ' Errors are logged, and shown only when show_error is set; the grid keeps whatever
            ' rows and ticks were filled before the failure.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally

        End Try
    End Sub

#End Region

#Region "Profile List"
    ''' <summary>
    ''' Rebuilds the rows of dtfolprof with every profile unticked, then re-ticks them from a
    ''' template. It reuses the columns created by FillFolderProfile, so that method must have run
    ''' first. Without blnProfileTemplet the template is the folder's saved one, found through
    ''' FOLDERSTRUCTURE.PROFILEID; with it, the radio group picks the source.
    ''' </summary>
    Private Sub ProfileData(Optional ByVal blnProfileTemplet As Boolean = False)
        Try

            ' Clear removes the rows but keeps the columns and the grid binding.
            dtfolprof.Clear()
            Dim dtProfile As DataTable = objDB.cmdDataTable("Select profileid,profilename,profiledesc from profile")

            For intProfileCount = 0 To dtProfile.Rows.Count - 1

                drowProfile = dtfolprof.NewRow()
                ' Integer 0 stored into the String columns becomes "0", the check editors'
                ' unchecked value.
                drowProfile(0) = 0
                drowProfile(1) = dtProfile.Rows(intProfileCount).Item("PROFILEID")
                drowProfile(2) = dtProfile.Rows(intProfileCount).Item("PROFILENAME")
                drowProfile(3) = dtProfile.Rows(intProfileCount).Item("PROFILEDESC")
                drowProfile(4) = 0
                dtfolprof.Rows.Add(drowProfile)
            Next

            dtProfile.Dispose()

            ' Ticks are restored only for IDs starting with "FD"; any other ID leaves all profiles
            ' unticked. An ID shorter than two characters makes Substring throw, which ends in the
            ' Catch.
            If strFileFolderID.Substring(0, 2) = "FD" Then
                If blnProfileTemplet = False Then
                    ' The subquery reads the folder's profile template ID; if the folder row is
                    ' missing, comparing with the NULL result returns no rows and nothing is
                    ' ticked.
                    dtProfile = objDB.cmdDataTable("select * from profiletemplate where PROFTEMPID = ( Select PROFILEID FROM FOLDERSTRUCTURE WHERE  FOLDERID ='" & Replace(strFileFolderID, "'", "''") & "')")
                    For intPP = 0 To dtProfile.Rows.Count - 1
                        For intPG = 0 To gvProfile.RowCount - 1
                            If gvProfile.GetRowCellValue(intPG, gvProfile.Columns.Item("colProfId")) = dtProfile.Rows(intPP).Item("PROFILEID") Then
                                gvProfile.SetRowCellValue(intPG, gvProfile.Columns.Item("colAdd"), "1")
                                If dtProfile.Rows(intPP).Item("DEFAULTPROFILE") = "1" Then
                                    gvProfile.SetRowCellValue(intPG, gvProfile.Columns.Item("colDefault"), "1")
                                End If
                            End If
                        Next
                    Next
                    dtProfile.Dispose()
                Else

                    ' Option 0 reads the parent's template (ParentProfTID); option 2 reads the ID
                    ' that lkupProfieTemplate_EditValueChanged stored in the lookup's Tag.
                    If rdoProfileOption.SelectedIndex = 0 Then
                        dtProfile = objDB.cmdDataTable("select * from profiletemplate where PROFTEMPID ='" & Replace(ParentProfTID, "'", "''") & "'")
                    ElseIf rdoProfileOption.SelectedIndex = 2 Then
                        dtProfile = objDB.cmdDataTable("select * from profiletemplate where PROFTEMPID ='" & Replace(CStr(lkupProfieTemplate.Tag), "'", "''") & "'")
                    End If
                    ' Same matching as in FillFolderProfile: Add is ticked for each template
                    ' profile found in the grid, and Default for those flagged "1". Unlike
                    ' FillFolderProfile, there is no PF0001 fallback when nothing matches.
                    For intPP = 0 To dtProfile.Rows.Count - 1
                        For intPG = 0 To gvProfile.RowCount - 1
                            If gvProfile.GetRowCellValue(intPG, gvProfile.Columns.Item("colProfId")) = dtProfile.Rows(intPP).Item("PROFILEID") Then
                                gvProfile.SetRowCellValue(intPG, gvProfile.Columns.Item("colAdd"), "1")
                                If dtProfile.Rows(intPP).Item("DEFAULTPROFILE") = "1" Then
                                    gvProfile.SetRowCellValue(intPG, gvProfile.Columns.Item("colDefault"), "1")
                                End If
                            End If
                        Next
                    Next
                    dtProfile.Dispose()
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally

        End Try
    End Sub
#End Region

#Region "Gridview Custom Display Text"

    ''' <summary>
    ''' Changes only the shown text; stored values stay as they are. colValue and colRqdFld are
    ''' looked up by Name, and ColumnByName returns Nothing for a name the view lacks, in which case
    ''' neither branch applies.
    ''' </summary>
    Private Sub gvProfile_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles gvProfile.CustomColumnDisplayText
        Try
            If e.Column Is gvProfile.Columns.ColumnByName("colValue") Then
                Dim strProfColName As String = gvProfile.GetRowCellValue(e.RowHandle, gvProfile.Columns(2))
                Dim strProfColDate As DateTime = New DateTime
                ' A colValue cell is shown as a short date, in the current culture's pattern, only
                ' when the row's third column reads "Date"; a null or blank value leaves the
                ' default text.
                If strProfColName = "Date" Then
                    If Not IsDBNull(gvProfile.GetRowCellValue(e.RowHandle, e.Column)) AndAlso gvProfile.GetRowCellValue(e.RowHandle, e.Column).trim <> "" Then
                        strProfColDate = gvProfile.GetRowCellValue(e.RowHandle, e.Column)
                    Else
                        Exit Sub
                    End If

                    e.DisplayText = strProfColDate.ToShortDateString
                End If
            End If

            If e.Column Is gvProfile.Columns.ColumnByName("colRqdFld") Then
                Dim strDefault As String = gvProfile.GetRowCellValue(e.RowHandle, gvProfile.Columns.ColumnByName("colRqdFld"))
                ' Any value other than "1", including "0" or an empty value, is shown as "No".
                If strDefault = "1" Then
                    e.DisplayText = "Yes"
                Else
                    e.DisplayText = "No"
                End If

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub

#End Region

#Region "GridCell Value Changed"
    ''' <summary>
    ''' SetRowCellValue calls in the fill routines also raise this event, so blndefa and
    ''' blnProfSettingCheck decide whether a change counts as a user edit. With blndefa set, the
    ''' profile section is marked changed and Apply is enabled; with blnProfSettingCheck clear,
    ''' chkProfile is unticked and blnPPChange records the change.
    ''' </summary>
    Private Sub gvProfile_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvProfile.CellValueChanged
        Try
            If blndefa = True Then
                blnProfile = True
                CmdApply.Enabled = True
            End If

            If (blnProfSettingCheck = False) Then
                chkProfile.Checked = False
                blnPPChange = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

#End Region

#Region "Profile template-Look up Closed Event"
    ''' <summary>
    ''' Closing the lookup hides it and runs pbxDeletePT_TextChanged directly, so the name and ID
    ''' copied into the box take effect here; an empty box instead reverts the profile options.
    ''' </summary>
    Private Sub lkupProfieTemplate_Closed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles lkupProfieTemplate.Closed
        Try
            lkupProfieTemplate.Visible = False
            pbxDeletePT_TextChanged(sender, e)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "pbxDeletePT.textchanged"
    ''' <summary>
    ''' An empty box means no template: the Tag is cleared, the radio group returns, and the option
    ''' reverts to 0 when blnfolder is set, else to 1, which runs
    ''' rdoProfileOption_SelectedIndexChanged. A non-empty box makes its Tag the current ProfileTId,
    ''' locks the grid and reloads the ticks with ProfileData(True), which reads the source chosen
    ''' by the radio group.
    ''' </summary>
    Private Sub pbxDeletePT_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            If pbxDeletePT.Text = "" Then
                pbxDeletePT.Tag = Nothing
                lblPTTitle.Visible = False
                pbxDeletePT.Visible = False
                pbxDeletePT.Visible = False
                rdoProfileOption.Visible = True
                If blnfolder = True Then
                    rdoProfileOption.SelectedIndex = 0
                Else
                    rdoProfileOption.SelectedIndex = 1
                End If
                Exit Sub
            End If

            rdoProfileOption.Visible = False
            ProfileTId = pbxDeletePT.Tag
            gdProfile.Enabled = False
            pbxDeletePT.Visible = True
            lblPTTitle.Visible = True
            ProfileData(True)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
#End Region

#Region "Look up Selected Profile Template - Val in Look up Set to Profile template delete option EDIT Value"
    ''' <summary>
    ''' Copies the chosen template's ID and name into pbxDeletePT, and keeps the ID in the lookup's
    ''' Tag because ProfileData reads it from there for option 2.
    ''' </summary>
    Private Sub lkupProfieTemplate_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkupProfieTemplate.EditValueChanged
        Try
            pbxDeletePT.Tag = lkupProfieTemplate.EditValue
            pbxDeletePT.Text = lkupProfieTemplate.Text
            lkupProfieTemplate.Tag = pbxDeletePT.Tag
            lkupProfieTemplate.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
#End Region

#Region "Profile template option  -radio button change value"
    ''' <summary>
    ''' blnShowLookUp acts as a one-shot skip: when FillFolderProfile clears it, the next index
    ''' change only restores it and returns. Option 0 locks the grid and reloads from the parent
    ''' template; option 1 unlocks the grid for manual choices and keeps the current ticks; option 2
    ''' opens the template list through ShowTemplateList. Every handled change marks the profile
    ''' section changed and enables Apply.
    ''' </summary>
    Private Sub rdoProfileOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoProfileOption.SelectedIndexChanged
        Try
            If blnShowLookUp = False Then
                blnShowLookUp = True
                Exit Sub
            End If
            If rdoProfileOption.SelectedIndex = 0 Then
                gdProfile.Enabled = False
                pbxDeletePT.Tag = Nothing
                pbxDeletePT.Text = ""
                ProfileData(True)
            ElseIf rdoProfileOption.SelectedIndex = 1 Then
                gdProfile.Enabled = True
                pbxDeletePT.Tag = Nothing
                pbxDeletePT.Text = ""
            ElseIf rdoProfileOption.SelectedIndex = 2 Then
                ShowTemplateList("Profile")

            End If
            blnProfile = True
            CmdApply.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try


    End Sub

#End Region

#Region "Delete audit Template"

    ''' <summary>
    ''' Removes the audit template choice and brings back the audit options. It picks option 0 when
    ''' blnfolder is set and 1 otherwise, the same rule the profile and access boxes use.
    ''' </summary>
    Private Sub pbxDeleteAT_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles pbxDeleteAT.ButtonClick
        Try
            pbxDeleteAT.Tag = Nothing
            pbxDeleteAT.Text = ""
            lblATTitle.Visible = False
            pbxDeleteAT.Visible = False
            pbxDeleteAT.Visible = False
            rdoAuditOption.Visible = True
            If blnfolder = True Then
                rdoAuditOption.SelectedIndex = 0
            Else
                rdoAuditOption.SelectedIndex = 1
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

#End Region

#Region "pbxDeletePT.ButtonClick"
    ''' <summary>
    ''' Same reset as an empty text in pbxDeletePT_TextChanged, triggered by the box's button; the
    ''' radio index change then drives the grid state and reload.
    ''' </summary>
    Private Sub pbxDeletePT_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles pbxDeletePT.ButtonClick
        Try
            pbxDeletePT.Tag = Nothing
            pbxDeletePT.Text = ""
            lblPTTitle.Visible = False
            pbxDeletePT.Visible = False
            pbxDeletePT.Visible = False
            rdoProfileOption.Visible = True
            If blnfolder = True Then
                rdoProfileOption.SelectedIndex = 0
            Else
                rdoProfileOption.SelectedIndex = 1
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try


    End Sub
#End Region

#Region "Delete Access Template"
    ''' <summary>
    ''' Also clears SecurityTid so no access template stays assigned. It passes False to
    ''' EnableDisableSetting for option 0 and True for option 1, keeping the settings in step with
    ''' the chosen option.
    ''' </summary>
    Private Sub pbxDeleteST_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles pbxDeleteST.ButtonClick
        Try : pbxDeleteST.Tag = Nothing
            pbxDeleteST.Text = ""
            SecurityTid = ""
            lblSTTitle.Visible = False
            pbxDeleteST.Visible = False
            pbxDeleteST.Visible = False
            rdoSecurityOption.Visible = True
            If blnfolder = True Then
                rdoSecurityOption.SelectedIndex = 0
                EnableDisableSetting(False)
            Else
                rdoSecurityOption.SelectedIndex = 1
                EnableDisableSetting(True)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "pbxDeletePT.EditValueChanged Event - Auto width resize"
    ''' <summary>
    ''' Grows the box to its text width plus 30 pixels, with the height set to the text height.
    ''' Example: text measuring 150 by 14 gives a 180 by 14 box. Once the width is 240 or more the
    ''' handler returns at once, so the box stops resizing even if later text is shorter; a single
    ''' long text can push it past 240.
    ''' </summary>
    Private Sub pbxDeletePT_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxDeletePT.EditValueChanged
        Try
            If pbxDeletePT.Width >= 240 Then Exit Sub
            Using g As Graphics = pbxDeletePT.CreateGraphics
                Dim textWidth As Size = g.MeasureString(pbxDeletePT.Text, pbxDeletePT.Font).ToSize
                pbxDeletePT.Size = New Size((textWidth.Width + 30), textWidth.Height)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "pbxDeleteST.EditValueChanged Event-Auto width resize"
    ''' <summary>
    ''' Same sizing rule as pbxDeletePT_EditValueChanged, for the access template box: text width
    ''' plus 30, skipped once the width is 240 or more.
    ''' </summary>
    Private Sub pbxDeleteST_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxDeleteST.EditValueChanged
        Try
            If pbxDeleteST.Width >= 240 Then Exit Sub
            Using g As Graphics = pbxDeleteST.CreateGraphics
                Dim textWidth As Size = g.MeasureString(pbxDeleteST.Text, pbxDeleteST.Font).ToSize
                pbxDeleteST.Size = New Size((textWidth.Width + 30), textWidth.Height)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region
End Class
End Namespace
