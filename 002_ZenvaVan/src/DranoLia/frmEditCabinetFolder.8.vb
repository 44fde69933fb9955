' Builds and maintains the profile grid of a cabinet or folder edit form, and decides how OK
' applies and closes the form. FillFolderProfile loads every profile from Firebird into the
' form-level table dtfolprof. It then ticks the profiles already linked to the item, falling back
' to profile 'PF0001' when none match. The Add and Default check-box handlers keep the Default
' column in step with the Add column, and most handlers set shared dirty flags (blnProfile,
' blnGeneral, blnVersionNote) and enable CmdApply. cmdOk_Click reads those flags and blnrqdfld and
' blnNoProfile, and branches on the two-character prefix of strFileFolderID ("FL", "FD", "DR").
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors

Namespace DranoLia
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm
    'Declarations

    Private Sub FillFolderProfile(ByVal str As String)
        Dim drowpr As DataRow
        Dim drprofdata As FbDataReader
        Dim drwref As FbDataReader

        Try

            ' Switches the form to grid-based profile mode: the subscribe check box, folder
            ' picture and profile label are shown, and the single-profile combo and its label are
            ' hidden.
            chkProfileSub.Visible = True
            cmbProfile.Visible = False
            lblProfile.Visible = False
            pbxFolder.Visible = True
            lblFolProf.Visible = True

            Dim dset As DataSet
            dset = New DataSet

            'Create Columns
            Dim darrCol(5) As DataColumn
            ' Every column is string-typed, so check states are stored as the text "1" or "0", and
            ' the check editors below map those strings to checked and unchecked.
            darrCol(0) = New DataColumn("colAdd", Type.GetType("System.String"))
            darrCol(1) = New DataColumn("colProfId", Type.GetType("System.String"))
            darrCol(2) = New DataColumn("colProfNm", Type.GetType("System.String"))
            darrCol(3) = New DataColumn("colProfDesc", Type.GetType("System.String"))
            darrCol(4) = New DataColumn("colDefault", Type.GetType("System.String"))

            ' The grid takes its column order from dtfolprof (0 Add, 1 ProfId, 2 Name, 3 Desc, 4
            ' Default). All the index-based Columns(n) calls in this class rely on that order, so
            ' reordering these columns shifts every handler. The table must have no columns yet,
            ' since a second AddRange of the same names fails and ends in the Catch.
            dtfolprof.Columns.AddRange(darrCol)
            dset.Tables.Add(dtfolprof)
            gdProfile.DataSource = dtfolprof


            Dim strSql As Object
            strSql = "select profileid, profilename, profiledesc from profile order by profilename"

            'Populate Grid with Profile data
            drprofdata = objDB.cmdExecuteReader(strSql)
            ' Each profile becomes one row, ordered by name, starting neither added nor default;
            ' an empty result leaves the grid with no rows.
            If drprofdata.HasRows Then
                While drprofdata.Read
                    drowpr = dtfolprof.NewRow()
                    drowpr("colAdd") = "0"
                    drowpr("colProfId") = drprofdata(0)
                    drowpr("colProfNm") = drprofdata(1)
                    drowpr("colProfDesc") = drprofdata(2)
                    drowpr("colDefault") = "0"

                    dtfolprof.Rows.Add(drowpr)
                End While
            End If

            'Make a Check Box repository item and attach it to Default column
            rpiChkbox = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
            ' The Default editor uses a user-defined check style; a null cell shows as inactive
            ' and maps to DBNull rather than "0".
            rpiChkbox.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
            rpiChkbox.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Inactive
            rpiChkbox.ValueChecked = "1"
            rpiChkbox.ValueUnchecked = "0"
            rpiChkbox.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiChkbox)
            gvProfile.Columns("colDefault").ColumnEdit = rpiChkbox


            'Make a Check Box repository item and attach it to Add column
            rpiAddChkbox = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
            rpiAddChkbox.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Inactive
            rpiAddChkbox.ValueChecked = "1"
            rpiAddChkbox.ValueUnchecked = "0"
            rpiAddChkbox.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiAddChkbox)
            gvProfile.Columns("colAdd").ColumnEdit = rpiAddChkbox

            ' The id column is hidden but stays bound, so the loops below can still match rows by
            ' profile id.
            gvProfile.Columns(0).Caption = "Add"
            gvProfile.Columns(1).Visible = False
            gvProfile.Columns(0).Visible = True
            gvProfile.Columns(2).Caption = "Profile"
            gvProfile.Columns(3).Caption = "Description"
            gvProfile.Columns(4).Caption = "Default"

            ' Name and description are read-only and Default is editable; the Add column keeps the
            ' grid's default edit setting.
            gvProfile.Columns(2).OptionsColumn.AllowEdit = False
            gvProfile.Columns(3).OptionsColumn.AllowEdit = False
            gvProfile.Columns(4).OptionsColumn.AllowEdit = True

            gvProfile.Columns(0).Width = 35

            gvProfile.Columns(2).Width = 100
            gvProfile.Columns(3).Width = 175
            gvProfile.Columns(4).Width = 50

            'Allow Sort on Grid
            gvProfile.OptionsCustomization.AllowSort = True
            ' Of the columns set here, only the profile name can be sorted. The loops over 0 to
            ' RowCount-1 still visit every row whatever the sort order.
            gvProfile.Columns(0).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvProfile.Columns(2).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
            gvProfile.Columns(3).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvProfile.Columns(4).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False


            Dim num As Integer
            Dim intnum As Integer
            'Check whether there is any folder profile for  this folder
            strSql = "select fp.profileid, pf.profilename, pf.profiledesc, fp.defaultprofile from folderprofile fp," & _
                     "profile pf where fp.folderid='" & Replace(str, "'", "''") & "' and fp.profileid=pf.profileid ORDER BY fp.PROFILEID"

            ' Loads the existing folder-to-profile links joined to profile; quotes in the id are
            ' doubled before it is placed in the SQL text.
            drwref = objDB.cmdExecuteReader(strSql)
            num = 0
            If drwref.HasRows Then
                While drwref.Read
                    ' Each link scans all grid rows, and num counts matched rows, not links read.
                    ' For example, links PF0003 (DEFAULTPROFILE "1") and PF0007 tick Add on both
                    ' rows and Default only on PF0003, giving num = 2.
                    For intnum = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(intnum, gvProfile.Columns("colProfId")) = drwref("PROFILEID") Then
                            num = num + 1
                            gvProfile.SetRowCellValue(intnum, gvProfile.Columns("colAdd"), "1")
                            If drwref("DEFAULTPROFILE") = "1" Then
                                gvProfile.SetRowCellValue(intnum, gvProfile.Columns("colDefault"), "1")
                            End If
                        End If
                    Next
                End While
            End If

            ' When no link matched a grid row, the profile with id 'PF0001' is ticked as both
            ' added and default. If that profile is absent, every row stays "0".
            If num = 0 Then
                Dim drdefprof As FbDataReader
                strSql = "select profileid, profilename, profiledesc from profile where profileid='PF0001' "
                drdefprof = objDB.cmdExecuteReader(strSql)
                While drdefprof.Read
                    For intnum = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(intnum, gvProfile.Columns("colProfId")) = drdefprof("PROFILEID") Then
                            gvProfile.SetRowCellValue(intnum, gvProfile.Columns("colAdd"), "1")
                            gvProfile.SetRowCellValue(intnum, gvProfile.Columns("colDefault"), "1")
                        End If
                    Next
                End While
                ' Closed here because the Finally block closes only the other two readers.
                drdefprof.Close()
            End If
        Catch ex As Exception
            ' Errors are logged, shown only when Show_Error is set, and then swallowed, so the
            ' grid may be left partly filled.
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' The Nothing checks cover an exception raised before a reader was assigned.
            If drwref IsNot Nothing Then drwref.Close()
            If drprofdata IsNot Nothing Then drprofdata.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Treats the value in the fourth grid column of row j as a required flag. If it equals 1 and
    ''' str is empty, shows message A91 with the row's PROPERTYNAME and sets blnrqdfld, which
    ''' cmdOk_Click uses to keep "FL" forms open. Rows not flagged leave blnrqdfld unchanged.
    ''' </summary>
    Public Function ChkFldEntered(ByVal j As Integer, ByVal str As String)
        Try
            If gvProfile.GetRowCellValue(j, gvProfile.Columns(3)) = 1 Then
                If str Is DBNull.Value Or str = "" Then
                    XtraMessageBox.Show(Message("A91") & gvProfile.GetRowCellValue(j, "PROPERTYNAME"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    blnrqdfld = True
                Else
                    blnrqdfld = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when the scalar query finds a value for the property that equals str
    ''' exactly and also matches its trimmed upper-case form through LIKE. DBNull, Nothing or "-1"
    ''' count as not found, and those results, like any error, fall through to the default False.
    ''' </summary>
    Public Function propval_exists(ByVal str As String, ByVal prid As String) As Boolean
        Try
            Dim rs_name As String
            rs_name = objDB.cmdExecuteScalar("select propertyvalue from propertyvalue where propertyvalue='" + Replace(str, "'", "''") + "' and propertyid='" + Replace(prid, "'", "''") + "'and Upper(PROPERTYVALUE) like '" & Replace(UCase(Trim(str)), "'", "''") & "'", False)

            If Not (rs_name Is DBNull.Value Or rs_name Is Nothing Or rs_name = "-1") Then
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Relabels the section as a cabinet profile and fills the grid for strFileFolderID.
    ''' </summary>
    Function FillCabinetProfile()
        Try
            lblFolProf.Text = "Cabinet Profile"
            Call FillFolderProfile(strFileFolderID)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Shows values as short dates when the row's third column reads "Date", and shows the required
    ''' flag as Yes for "1" and No for anything else, without changing the stored values.
    ''' </summary>
    Private Sub gvProfile_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles gvProfile.CustomColumnDisplayText
        Try
            If e.Column Is gvProfile.Columns.ColumnByName("colValue") Then
                Dim str As String = gvProfile.GetRowCellValue(e.RowHandle, gvProfile.Columns(2))
                Dim dtdate As Date = Nothing
                If str = "Date" Then
                    ' AndAlso stops Trim from running on DBNull; a blank or null value exits and
                    ' keeps the default text. A value CDate cannot parse ends in the Catch.
                    If Not (IsDBNull(gvProfile.GetRowCellValue(e.RowHandle, e.Column))) AndAlso gvProfile.GetRowCellValue(e.RowHandle, e.Column).trim <> "" Then
                        dtdate = CDate(gvProfile.GetRowCellValue(e.RowHandle, e.Column))
                    Else
                        Exit Sub
                    End If
                    e.DisplayText = dtdate.ToShortDateString
                End If
            End If
            If e.Column Is gvProfile.Columns.ColumnByName("colRqdFld") Then
                Dim strPrpRqd As String = gvProfile.GetRowCellValue(e.RowHandle, gvProfile.Columns.ColumnByName("colRqdFld"))
                If strPrpRqd = "1" Then
                    e.DisplayText = "Yes"
                Else
                    e.DisplayText = "No"
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs the Apply handler first when changes are pending, a required field is missing or no
    ''' profile is set. If that handler sets blnClose, OK stops there.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            objMain.blnOpenFile = True
            If CmdApply.Enabled = True Or blnrqdfld = True Or blnNoProfile = True Then
                CmdApply_Click(sender, e)
                If blnClose = True Then
                    Exit Sub
                End If
            End If
            ' Closing depends on the id prefix: "FL" closes only without a missing required field,
            ' "FD" only when blnNoProfile is False, and "DR" always. Any other prefix leaves the
            ' form open, and an id shorter than two characters throws inside Substring and is
            ' caught.
            If strFileFolderID.Substring(0, 2) = "FL" Then
                If blnrqdfld = False Then
                    Me.Close()
                End If
            End If
            If strFileFolderID.Substring(0, 2) = "FD" Then
                If blnNoProfile = False Then
                    Me.Close()
                End If
            End If
            If strFileFolderID.Substring(0, 2) = "DR" Then
                Me.Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Key releases on the Default check box run the same single-default logic as a mouse toggle.
    ''' </summary>
    Private Sub rpiChkbox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rpiChkbox.KeyUp
        Try
            rpiChkbox_CheckStateChanged(sender, e)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' blnAdd records whether any row is already added. The second loop checks the focused row on
    ''' every pass, so blnDef only records whether the focused row's Add is "1".
    ''' </summary>
    Private Sub rpiAddChkbox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rpiAddChkbox.Click
        'CheckBox for Adding Profile
        Try
            Dim intnum As Integer = gvProfile.FocusedRowHandle
            Dim introw As Integer
            Dim blnAdd As Boolean = False
            Dim blnDef As Boolean = False
            For introw = 0 To gvProfile.RowCount - 1
                If gvProfile.GetRowCellValue(introw, gvProfile.Columns(0)) = "1" Then
                    blnAdd = True
                    Exit For
                End If
            Next

            For introw = 0 To gvProfile.RowCount - 1
                If gvProfile.GetRowCellValue(intnum, gvProfile.Columns(0)) = "1" Then
                    blnDef = True
                    Exit For
                End If
            Next

            ' With nothing added anywhere, the clicked row becomes both added and the default, so
            ' the first chosen profile is always the default.
            If blnAdd = False And blnDef = False Then
                gvProfile.SetRowCellValue(intnum, gvProfile.Columns(4), "1")
                gvProfile.SetRowCellValue(intnum, gvProfile.Columns(0), "1")
                dtfolprof.AcceptChanges()
            End If

            ' Unticking the row that is added and default also clears its default and moves it to
            ' the first other added row in handle order. For example, with A (added, default) and
            ' B (added), clicking A leaves A clear and B default. Other combinations change no
            ' cells here. AcceptChanges commits the table after each set, so these rows show no
            ' pending RowState.
            If blnAdd = True And blnDef = True Then
                If gvProfile.GetRowCellValue(intnum, gvProfile.Columns(0)) = "1" And gvProfile.GetRowCellValue(intnum, gvProfile.Columns(4)) = "1" Then
                    gvProfile.SetRowCellValue(intnum, gvProfile.Columns(0), "0")
                    gvProfile.SetRowCellValue(intnum, gvProfile.Columns(4), "0")
                    dtfolprof.AcceptChanges()
                    For introw = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(introw, gvProfile.Columns(0)) = "1" Then
                            gvProfile.SetRowCellValue(introw, gvProfile.Columns(4), "1")
                            dtfolprof.AcceptChanges()
                            Exit For
                        End If
                    Next
                End If
            End If
            ' Any click marks the profile section changed and enables Apply.
            CmdApply.Enabled = True
            blnProfile = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Edits to the name, description or icon mark the general section changed.
    ''' </summary>
    Private Sub txtName_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.EditValueChanged
        Try
            blnGeneral = True
            CmdApply.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub txtDescr_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescr.EditValueChanged
        Try
            blnGeneral = True
            CmdApply.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub imgIcon_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgIcon.SelectedIndexChanged
        Try
            blnGeneral = True
            CmdApply.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub txtVer_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVer.EditValueChanged
        Try
            ' Only "FL" ids record a version note and enable Apply; other ids clear the flag and
            ' leave Apply as it was.
            If strFileFolderID.ToString.Substring(0, 2) = "FL" Then
                blnVersionNote = True
                blnGeneral = True
                CmdApply.Enabled = True
            Else
                blnVersionNote = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Fires before the new value is committed, so it only flags the profile section and enables
    ''' Apply.
    ''' </summary>
    Private Sub chkProfileSub_EditValueChanging(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles chkProfileSub.EditValueChanging
        'CheckBox for Subscribing to Profile
        Try

            CmdApply.Enabled = True
            blnProfile = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub rpiChkbox_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rpiChkbox.CheckStateChanged
        'CheckBox for making a Profile Default
        Try
            ' The focused row's Default follows its Add column: an added row becomes the only
            ' default, and an unadded row is forced to "0". blndefa keeps the outcome for
            ' gvProfile_CellValueChanged.
            blndefa = False
            Dim sh As Int16
            Dim rno As Int16 = 0
            sh = gvProfile.FocusedRowHandle
            If gvProfile.GetRowCellValue(sh, gvProfile.Columns(0)) = "1" Then
                gvProfile.SetRowCellValue(sh, gvProfile.Columns(4), "1")
                dtfolprof.AcceptChanges()
                blndefa = True
            Else
                gvProfile.SetRowCellValue(sh, gvProfile.Columns(4), "0")
                dtfolprof.AcceptChanges()
                blndefa = False
            End If
            ' With rows 0 to 2 and row 1 focused and added, rows 0 and 2 get Default "0" and row 1
            ' keeps "1".
            If blndefa = True Then
                For rno = 0 To gvProfile.RowCount - 1
                    If rno <> sh Then
                        gvProfile.SetRowCellValue(rno, gvProfile.Columns(4), "0")
                        dtfolprof.AcceptChanges()
                    End If
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub hkLinkTo_OpenLink(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hkLinkTo.OpenLink
        Try
            ' Opens the link dialog modally for the trimmed id and file name.
            Dim fl As frmLinkFiles = New frmLinkFiles(strFileFolderID.Trim, strFileName.Trim)
            fl.ShowDialog()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub gvProfile_CellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvProfile.CellValueChanged
        Try
            ' For "FL" ids every cell edit marks the profile section changed. If
            ' CheckPropertyValue returns True for the row's colValue text, that value is cleared
            ' and message A11 is shown.
            If strFileFolderID.Substring(0, 2) = "FL" Then
                blnProfile = True
                CmdApply.Enabled = True
                If CheckPropertyValue(gvProfile.GetRowCellValue(e.RowHandle, gvProfile.Columns.ColumnByName("colValue")).ToString) Then
                    gvProfile.SetRowCellValue(e.RowHandle, gvProfile.Columns.ColumnByName("colValue"), "")
                    XtraMessageBox.Show(Message("A11"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            ' For "FD" ids an edit enables Apply only when the last Default toggle left a default
            ' set.
            If strFileFolderID.Substring(0, 2) = "FD" Then
                If blndefa = True Then
                    blnProfile = True
                    CmdApply.Enabled = True

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmEditCabinetFolder_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Try
            ' Removes this form's entry from hstfrmedit. For drawers the key is the drawer id
            ' looked up from the folder id; otherwise it is strFileFolderID itself.
            If drwr = "DR" Then
                Dim strid As String = objDB.cmdExecuteScalar("select drawerid from drawer where folderid='" & Replace(strFileFolderID, "'", "''") & "'", False)
                hstfrmedit.Remove(strid)
            Else
                hstfrmedit.Remove(strFileFolderID)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Both a mouse release and the pointer leaving dte set blndt, so moving the pointer over the
    ''' control is enough to set it.
    ''' </summary>
    Private Sub dte_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dte.MouseUp
        blndt = True
    End Sub

    Private Sub dte_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dte.MouseLeave
        blndt = True
    End Sub
End Class
End Namespace
