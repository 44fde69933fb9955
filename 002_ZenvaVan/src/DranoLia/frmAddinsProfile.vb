' Lets the user pick one of the profiles linked to a folder and enter values for that profile's
' properties, then hands the values back through shared lists. On load, GetProfile fills the
' profile lookup and preselects a profile; that selection raises lkupProfile_EditValueChanged,
' which calls SetProfile to bind the property grid. CustomRowCellEdit picks an in-cell editor for
' Date, Numeric and Static rows, while Text rows are edited in the floating combo cmbTemp_txt,
' which FocusedRowChanged fills and lays over the value cell. The scroll, wheel and button-focus
' handlers hide that combo again. OK checks required values, then FillProperty writes one
' StructureProperty per row into arrMail or arrAtta, chosen by blnMail, and records the profile
' id.
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.Reflection

Namespace DranoLia
Public Class frmAddinsProfile
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Chosen by the caller: True sends results to arrMail and mailProfId, False to arrAtta and
    ''' attaProfId.
    ''' </summary>
    Private blnMail As Boolean
    ''' <summary>
    ''' Folder id used to filter the profiles offered in the lookup.
    ''' </summary>
    Private strFolderHeader As String
    ''' <summary>
    ''' Each of these editor fields holds only the last item created by CustomRowCellEdit; a new
    ''' instance is built per request.
    ''' </summary>
    Private cmbTemp As RepositoryItemComboBox
    Private dtpTemp As RepositoryItemDateEdit
    Private spnNum As RepositoryItemSpinEdit
    Private cmbText As RepositoryItemComboBox
    ''' <summary>
    ''' Id of the selected profile; GetProfile seeds it and lkupProfile_EditValueChanged overwrites
    ''' it from the lookup row.
    ''' </summary>
    Private strProfID As String
    ''' <summary>
    ''' Name of the property in the most recently handled row; FocusedRowChanged uses it to query
    ''' that property's values.
    ''' </summary>
    Private strPropNm As String

    Public Sub New(ByVal blnMode As Boolean, ByVal strParentFolder As String)
        InitializeComponent()
        blnMail = blnMode
        strFolderHeader = strParentFolder
    End Sub

#Region " Methods "
    Private Sub GetProfile()
        Try
            lkupProfile.Properties.Columns.Clear()
            Dim dsProf As DataSet
            Dim dtr As FbDataReader
            ' Rows come back ordered by DEFAULTPROFILE and the loop keeps overwriting strProfID,
            ' so the profile whose flag sorts last ends up preselected.
            dtr = objDB.cmdExecuteReader("select PF.profileid,PF.profilename from PROFILE PF, FOLDERPROFILE FP where PF.profileid = FP.PROFILEID AND FP.FOLDERID ='" & Replace(strFolderHeader.ToString, "'", "''") & "' ORDER BY  FP.DEFAULTPROFILE ")
            While dtr.Read()
                Dim strProfNm As String = dtr.Item(1)
                strProfID = dtr.Item(0)
            End While
            dtr.Close()
            ' Column 0 is the profile name and column 1 the id; the lookup shows the name, stores
            ' the id, and hides the id column.
            dsProf = objDB.cmdDataset("Select pf.Profilename,pf.Profileid from Profile pf,folderprofile fp where (fp.folderid='" & Replace(strFolderHeader.ToString(), "'", "''") & "') and (pf.profileid = fp.profileid)")
            lkupProfile.Properties.DataSource = dsProf.Tables(0)

            lkupProfile.Properties.Columns.Add(New LookUpColumnInfo(dsProf.Tables(0).Columns(0).ToString()))
            lkupProfile.Properties.Columns.Add(New LookUpColumnInfo(dsProf.Tables(0).Columns(1).ToString()))
            lkupProfile.Properties.DisplayMember = dsProf.Tables(0).Columns(0).ToString()
            lkupProfile.Properties.ValueMember = dsProf.Tables(0).Columns(1).ToString()
            lkupProfile.Properties.Columns(0).Caption = "Profile Name"
            lkupProfile.Properties.Columns(1).Caption = "Profile ID"
            lkupProfile.Properties.Columns(dsProf.Tables(0).Columns(1).ToString()).Visible = False
            lkupProfile.Properties.GetDataSourceRowByDisplayValue(lkupProfile.EditValue)
            If strProfID <> Nothing Or strProfID >= "" Then
                ' Setting EditValue raises lkupProfile_EditValueChanged, which in turn loads the
                ' grid for this profile.
                lkupProfile.EditValue = strProfID
            End If
            ' Moves focus to a handle that matches no data row, so no property row starts out
            ' focused.
            gvProp.FocusedRowHandle = -99999
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If Show_Error = True Then
                MsgBox(expErr.ToString)
            End If
        Finally
            ' Runs even when a query throws, so the command held on objDB is disposed after both
            ' queries.
            objDB.fbCmd.Dispose()
        End Try
    End Sub
    Private Sub lkupProfile_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupProfile.EditValueChanged
        Try
            Dim dataRow As System.Data.DataRowView
            ' Looks up the data-source row by the stored id; column 1 of that row is the profile
            ' id. If no row matches, dataRow is Nothing and the resulting error is only logged.
            dataRow = lkupProfile.Properties.GetDataSourceRowByKeyValue(lkupProfile.EditValue)
            strProfID = dataRow.Item(1).ToString()
            SetProfile()
            gvProp.FocusedRowHandle = -99999
            ' Drops the previous profile's values from the overlay combo so it cannot offer them
            ' for the new grid.
            cmbTemp_txt.Properties.Items.Clear()
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If Show_Error = True Then
                MsgBox(expErr.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Binds the grid to one row per property of strProfID, with its id, name, required flag,
    ''' default value and data type, in that column order. Other handlers reach columns by that
    ''' position: 0 is PROPERTYID, 3 is DEFAULTVALUE and 4 is DATATYPE.
    ''' </summary>
    Private Sub SetProfile()
        Try
            Dim strSQL As String
            strSQL = "select P.PROPERTYID,P.PROPERTYNAME,S.REQUIREDFIELD,S.DEFAULTVALUE,P.DATATYPE " &
                      " FROM PROPERTIES P, PROFILEPROPERTIES S, PROFILE  PF" &
                      " WHERE P.PROPERTYID=S.PROPERTYID " &
                      " AND PF.PROFILEID=S.PROFILEID " &
                      " AND PF.PROFILEID ='" & Replace(strProfID, "'", "''") & "'"
            Dim ds As DataSet = objDB.cmdDataset(strSQL)
            Dim objDR As DataRow
            For Each objDR In ds.Tables(0).Rows
                ' Before binding, non-empty Date defaults are rewritten as short-date text, so the
                ' grid holds strings and not database date values.
                If objDR("DATATYPE") = "Date" Then
                    If (objDR("DEFAULTVALUE").ToString = Nothing Or objDR("DEFAULTVALUE").ToString = "") = False Then
                        objDR("DEFAULTVALUE") = formatdate(objDR("DEFAULTVALUE")).ToShortDateString()
                    End If
                End If
            Next
            gdProp.DataSource = ds.Tables(0)
            ' Shows only name, value and required flag, puts the value before the flag, and lets
            ' only the value cell take focus or edits.
            gvProp.Columns("PROPERTYID").Visible = False
            gvProp.Columns("REQUIREDFIELD").VisibleIndex = 3
            gvProp.Columns("DEFAULTVALUE").VisibleIndex = 2
            gvProp.Columns("DATATYPE").Visible = False

            gvProp.Columns("PROPERTYNAME").OptionsColumn.AllowEdit = False
            gvProp.Columns("PROPERTYNAME").OptionsColumn.AllowSize = True
            gvProp.Columns("PROPERTYNAME").OptionsColumn.AllowFocus = False

            gvProp.Columns("REQUIREDFIELD").OptionsColumn.AllowEdit = False
            gvProp.Columns("REQUIREDFIELD").OptionsColumn.AllowSize = False
            gvProp.Columns("REQUIREDFIELD").OptionsColumn.AllowFocus = False

            gvProp.Columns("DEFAULTVALUE").OptionsColumn.AllowEdit = True
            gvProp.Columns("DEFAULTVALUE").OptionsColumn.AllowFocus = True

            gvProp.Columns("PROPERTYNAME").Width = 100
            gvProp.Columns("REQUIREDFIELD").Width = 65
            gvProp.Columns("DEFAULTVALUE").Width = 270

            gvProp.Columns("PROPERTYNAME").Caption = "Property"
            gvProp.Columns("REQUIREDFIELD").Caption = "Required?"
            gvProp.Columns("DEFAULTVALUE").Caption = "Value"

            gdProp.Refresh()
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If Show_Error = True Then
                MsgBox(expErr.ToString)
            End If
        Finally

        End Try
    End Sub

#End Region

#Region " GridView Events "
    ''' <summary>
    ''' Keeps the overlay combo matched to the value column after a resize, using the same sizing
    ''' and placement as FocusedRowChanged.
    ''' </summary>
    Private Sub gvProp_ColumnWidthChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.ColumnEventArgs) Handles gvProp.ColumnWidthChanged
        Try
            If (cmbTemp_txt.Visible) Then
                cmbTemp_txt.Width = gvProp.Columns("DEFAULTVALUE").VisibleWidth
                Dim info As GridViewInfo = GetGridViewInfo(gvProp)
                ' Cell index 3 is DEFAULTVALUE. The bounds are relative to the grid, so the grid's
                ' own location is added to place the combo on the form.
                Dim r As Rectangle = info.GetGridCellInfo(gvProp.FocusedRowHandle, 3).Bounds
                cmbTemp_txt.Location = New Point(r.X + gdProp.Location.X, r.Y + gdProp.Location.Y)
                cmbTemp_txt.Visible = True
            End If
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If Show_Error = True Then
                MsgBox(expErr.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the value editor per row from DATATYPE. Rows of any other type, including Text, keep
    ''' the grid's default editor and are served by the overlay combo.
    ''' </summary>
    Private Sub gvProp_CustomRowCellEdit(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvProp.CustomRowCellEdit
        Try
            If e.Column.FieldName = "DEFAULTVALUE" Then
                strPropNm = gvProp.GetRowCellValue(e.RowHandle, gvProp.Columns("PROPERTYNAME"))
                If (gvProp.GetRowCellValue(e.RowHandle, gvProp.Columns("DATATYPE")) = "Date") Then
                    dtpTemp = New RepositoryItemDateEdit
                    ' Mask "d" makes the date editor use the short date pattern, the same format
                    ' SetProfile writes.
                    dtpTemp.EditMask = "d"
                    e.RepositoryItem = dtpTemp
                    Exit Sub
                End If
                If (gvProp.GetRowCellValue(e.RowHandle, gvProp.Columns("DATATYPE")) = "Numeric") Then
                    spnNum = New RepositoryItemSpinEdit
                    e.RepositoryItem = spnNum
                    Exit Sub
                End If
                If (gvProp.GetRowCellValue(e.RowHandle, gvProp.Columns("DATATYPE")) = "Static") Then
                    cmbTemp = New RepositoryItemComboBox()
                    With cmbTemp
                        .HotTrackItems = True
                        .ImmediatePopup = True
                        .AutoComplete = True
                        .Sorted = True
                        .TextEditStyle = TextEditStyles.HideTextEditor
                        .NullText = ""
                    End With
                    Dim dr As FbDataReader
                    ' Column 0 is PROPERTYID, so the list holds the allowed values stored for this
                    ' property.
                    dr = objDB.cmdExecuteReader("Select PROPERTYVALUE from PROPERTYVALUE where PROPERTYID ='" & gvProp.GetRowCellValue(e.RowHandle, gvProp.Columns(0)) & "'")
                    ' A single space is added first so the user can choose a blank value.
                    cmbTemp.Items.Add(" ")
                    While dr.Read
                        cmbTemp.Items.Add(dr("PROPERTYVALUE"))
                    End While
                    dr.Close()
                    objDB.fbCmd.Dispose()
                    e.RepositoryItem = cmbTemp
                    Exit Sub
                End If
            End If
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If Show_Error = True Then
                MsgBox(expErr.ToString)
            End If
        End Try
    End Sub
#End Region

#Region " Controls Events "

    Private Sub frmAddinsProfile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call LoadApplicationIcon(Me)
            Me.Text = strDVTitle & " - Profile"
            GetProfile()
            ' Registers the editor fields with the grid. Any of them still Nothing at this point
            ' has not yet been built by CustomRowCellEdit.
            gdProp.RepositoryItems.Add(cmbText)
            gdProp.RepositoryItems.Add(cmbTemp)
            gdProp.RepositoryItems.Add(dtpTemp)
            gdProp.RepositoryItems.Add(spnNum)
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If Show_Error = True Then
                MsgBox(expErr.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when some row has REQUIREDFIELD equal to 1 and an empty value in column 3. If
    ''' the loop throws, the error is logged and the function returns the default False.
    ''' </summary>
    Private Function RequiredFldCheck() As Boolean
        Dim row As Int16
        Try
            For row = 0 To gvProp.RowCount - 1
                If gvProp.GetRowCellValue(row, gvProp.Columns("REQUIREDFIELD")) = 1 And Convert.ToString(gvProp.GetRowCellValue(row, gvProp.Columns(3))) = "" Then
                    Return True
                End If
            Next
            Return False
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If Show_Error = True Then
                MsgBox(expErr.ToString)
            End If
        End Try
    End Function

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' A missing required value shows message A73 and leaves the dialog open with nothing
            ' written.
            If RequiredFldCheck() = True Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A73") + " Mira", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' The target list is replaced with a new one, so earlier results are discarded before
            ' FillProperty adds rows.
            If blnMail = True Then
                arrMail = New ArrayList
            Else
                arrAtta = New ArrayList
            End If
            FillProperty()
            ' Set only when no exception occurred, so a failure keeps the dialog open.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If Show_Error = True Then
                MsgBox(expErr.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Walks every grid row and builds a StructureProperty from its id, value and data type into
    ''' the list chosen by blnMail.
    ''' </summary>
    Sub FillProperty()
        Dim i As Int16
        Dim strValue As String
        Dim strPropID As String
        Dim strday As String
        Try
            For i = 0 To gvProp.RowCount - 1
                strPropID = gvProp.GetRowCellValue(i, gvProp.Columns(0))
                If gvProp.GetRowCellValue(i, gvProp.Columns(4)) = "Date" Then
                    If IsDBNull(gvProp.GetRowCellValue(i, gvProp.Columns("DEFAULTVALUE"))) Then
                        strValue = ""
                    ElseIf gvProp.GetRowCellValue(i, gvProp.Columns("DEFAULTVALUE")) = "" Then
                        strValue = ""
                    Else
                        strValue = gvProp.GetRowCellValue(i, gvProp.Columns("DEFAULTVALUE"))
                        Dim strMonth As String
                        Dim strYear As String
                        Dim objD As Date = New Date
                        ' The string is converted with the current culture. The date is then
                        ' written back as zero-padded month/day/year, so month 3 and day 7 become
                        ' "03/07/" followed by the four-digit year.
                        objD = strValue
                        strMonth = CStr(objD.Month)
                        strYear = CStr(objD.Year)
                        strday = CStr(objD.Day)
                        If objD.Month < 10 Then
                            strMonth = "0" & CStr(objD.Month)
                        End If
                        If objD.Day < 10 Then
                            strday = "0" & CStr(objD.Day)
                        End If
                        strValue = strMonth & "/" & strday & "/" & strYear
                    End If
                Else
                    ' Single quotes in non-date values are doubled, the same escaping this form
                    ' applies to values placed in its SQL strings.
                    strValue = Replace(Convert.ToString(gvProp.GetRowCellValue(i, gvProp.Columns("DEFAULTVALUE"))), "'", "''")
                End If
                If blnMail = True Then
                    arrMail.Add(New StructureProperty(strPropID, strValue, gvProp.GetRowCellValue(i, gvProp.Columns("DATATYPE"))))
                Else
                    arrAtta.Add(New StructureProperty(strPropID, strValue, gvProp.GetRowCellValue(i, gvProp.Columns("DATATYPE"))))
                End If
            Next
            ' Records the profile whose properties were just collected next to the list that was
            ' filled.
            If blnMail = True Then mailProfId = strProfID Else attaProfId = strProfID
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If Show_Error = True Then
                MsgBox(expErr.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Formats display text only and leaves stored values unchanged. Date values show as short
    ''' dates, and REQUIREDFIELD shows "Yes" only when its value is "1" and "No" otherwise,
    ''' including when it is empty.
    ''' </summary>
    Private Sub gvProp_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles gvProp.CustomColumnDisplayText
        Try
            If e.Column Is gvProp.Columns.ColumnByName("colDEFAULTVALUE") Then
                Dim strType As String
                Dim dateValue As Date
                strType = gvProp.GetRowCellValue(e.RowHandle, gvProp.Columns(4))
                dateValue = New Date
                If (strType = "Date") Then
                    ' A null or blank date keeps its default display text, because the early exits
                    ' skip the assignment to e.DisplayText.
                    If IsDBNull(gvProp.GetRowCellValue(e.RowHandle, e.Column)) = False Then
                        If gvProp.GetRowCellValue(e.RowHandle, e.Column).trim <> "" Then
                            dateValue = CDate(gvProp.GetRowCellValue(e.RowHandle, e.Column))
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                    e.DisplayText = dateValue.ToShortDateString
                End If
            End If
            If e.Column Is gvProp.Columns.ColumnByFieldName("REQUIREDFIELD") Then
                Dim strReq As String
                strReq = gvProp.GetRowCellValue(e.RowHandle, gvProp.Columns.ColumnByFieldName("REQUIREDFIELD"))
                If strReq = "1" Then
                    e.DisplayText = "Yes"
                Else
                    e.DisplayText = "No"
                End If
            End If
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If Show_Error = True Then
                MsgBox(expErr.ToString)
            End If
        End Try
    End Sub

    Private Sub gvProp_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvProp.CellValueChanged
        Try
            ' If CheckPropertyValue flags the new value, the cell is cleared and message A11 is
            ' shown.
            If CheckPropertyValue(gvProp.GetRowCellValue(e.RowHandle, "DEFAULTVALUE").ToString) = True Then
                gvProp.SetRowCellValue(e.RowHandle, "DEFAULTVALUE", "")
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A11"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If Show_Error = True Then
                MsgBox(expErr.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the overlay combo's value into the focused row, because the combo is not bound to the
    ''' grid.
    ''' </summary>
    Private Sub cmbTemp_txt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTemp_txt.Leave
        Try
            gvProp.SetRowCellValue(gvProp.FocusedRowHandle, gvProp.Columns("DEFAULTVALUE"), cmbTemp_txt.EditValue)
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If Show_Error = True Then
                MsgBox(expErr.ToString)
            End If
        End Try
    End Sub
#Region "GetGridViewInfo"
    ''' <summary>
    ''' Reads GridView's non-public fViewInfo field through reflection to get the cell layout. If
    ''' the read fails, the error is logged and Nothing is returned, so callers then fail inside
    ''' their own handlers.
    ''' </summary>
    Function GetGridViewInfo(ByVal view As GridView) As GridViewInfo
        Dim result As GridViewInfo
        Try
            Dim fi As FieldInfo = GetType(GridView).GetField("fViewInfo", BindingFlags.NonPublic Or BindingFlags.Instance)
            result = fi.GetValue(view)
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If Show_Error = True Then
                MessageBox.Show(expErr.ToString)
            End If
        End Try
        Return result
    End Function
#End Region

    Private Sub gvProp_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvProp.FocusedRowChanged
        Try
            ' Guards against focus changes that fire before SetProfile has created the columns.
            If gvProp.Columns.Count = 0 Then Exit Sub
            If gvProp.FocusedColumn Is gvProp.Columns("DEFAULTVALUE") And gvProp.GetRowCellValue(gvProp.FocusedRowHandle, gvProp.Columns("DATATYPE")) = "Text" Then
                strPropNm = gvProp.GetRowCellValue(gvProp.FocusedRowHandle, gvProp.Columns("PROPERTYNAME"))
                cmbTemp_txt.Properties.Items.Clear()

                ' The subquery matches the property by name, so the name must map to a single
                ' property id for the lookup to succeed.
                Dim strSq As String = "select  pid,propertyvalue from propertyvalue where propertyid= (select propertyid from properties where propertyname='" & Replace(strPropNm, "'", "''") & "')"
                Dim dsPropValue As DataSet = New DataSet("ProValue")
                objDB.cmdDataset(strSq, dsPropValue, "ProValue")
                Dim i As Integer
                Dim j As Integer
                For i = 0 To dsPropValue.Tables(0).Rows.Count - 1
                    cmbTemp_txt.Properties.Items.Add(dsPropValue.Tables(0).Rows(i).Item(1))
                Next

                ' Adds default values used for this property by any profile, sorted, after the
                ' stored allowed values.
                strSq = "select propertyid, defaultvalue from profileproperties where propertyid= (select propertyid from properties where propertyname='" & Replace(strPropNm, "'", "''") & "')order by defaultvalue"

                dsPropValue = New DataSet("ProValueDef")
                objDB.cmdDataset(strSq, dsPropValue, "ProValueDef")
                For j = 0 To dsPropValue.Tables("ProValueDef").Rows.Count - 1
                    ' After an item is added, the next pass finds it with ChkExists and exits, so
                    ' each non-empty default is added at most once and values already listed are
                    ' skipped.
                    Do While Not (dsPropValue.Tables("ProValueDef").Rows(j).Item(1) Is System.DBNull.Value Or dsPropValue.Tables("ProValueDef").Rows(j).Item(1).ToString = "")
                        If ChkExists(dsPropValue.Tables("ProValueDef").Rows(j).Item(1).ToString) Then Exit Do
                        cmbTemp_txt.Properties.Items.Add(dsPropValue.Tables("ProValueDef").Rows(j).Item(1))
                    Loop
                Next

                ' Shows the cell's current value in the combo before it is laid over the cell.
                cmbTemp_txt.EditValue = gvProp.GetRowCellValue(gvProp.FocusedRowHandle, gvProp.Columns("DEFAULTVALUE")).ToString
                cmbTemp_txt.Width = gvProp.Columns("DEFAULTVALUE").VisibleWidth
                Dim info As GridViewInfo = GetGridViewInfo(gvProp)
                Dim r As Rectangle = info.GetGridCellInfo(gvProp.FocusedRowHandle, 3).Bounds
                cmbTemp_txt.Location = New Point(r.X + gdProp.Location.X, r.Y + gdProp.Location.Y)
                cmbTemp_txt.Visible = True
            Else
                cmbTemp_txt.Visible = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Compares the text against each overlay item's string form. It returns True on a match and
    ''' the default False when there is none or an error occurs.
    ''' </summary>
    Private Function ChkExists(ByVal rditem As String) As Boolean
        Try
            Dim blnFound As Boolean = False
            Dim i As Integer
            For i = 0 To cmbTemp_txt.Properties.Items.Count - 1
                If rditem = cmbTemp_txt.Properties.Items(i).ToString Then
                    blnFound = True
                    Return blnFound
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' The overlay is placed at fixed form coordinates and does not move with the grid, so it is
    ''' hidden whenever the rows scroll.
    ''' </summary>
    Private Sub gvProp_TopRowChanged(ByVal sender As Object, ByVal e As EventArgs) Handles gvProp.TopRowChanged
        Try
            cmbTemp_txt.Visible = False
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If Show_Error = True Then
                MsgBox(expErr.ToString)
            End If
        End Try
    End Sub

    Private Sub gvProp_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvProp.MouseWheel
        Try
            cmbTemp_txt.Visible = False
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If Show_Error = True Then
                MsgBox(expErr.ToString)
            End If
        End Try
    End Sub
#End Region


    Private Sub lkupProfile_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupProfile.Leave
        Try
            ' Clears row focus on leaving the lookup, so the next row click raises
            ' FocusedRowChanged again.
            gvProp.FocusedRowHandle = -99999
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If Show_Error = True Then
                MsgBox(expErr.ToString)
            End If
        End Try
    End Sub

    Private Sub btnOk_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.GotFocus
        Try
            ' Hides the overlay when OK takes focus, so the combo does not stay visible over the
            ' grid.
            cmbTemp_txt.Visible = False
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If Show_Error = True Then
                MsgBox(expErr.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
