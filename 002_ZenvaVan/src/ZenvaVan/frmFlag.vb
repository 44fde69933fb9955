' Maintains a list of named flags, each tied to an image index in objMain.ImgFlag and stored in
' the FLAGMASTER table, through a grid with a collapsible details panel below it. Load reads all
' flags into dsFlg, adds an in-memory image column and shrinks the form to hide the details area.
' Add and Edit grow the form, unlock the name box and fill cmbIcon with only the image indices no
' other flag uses. Save and Cancel collapse the form again. strRecMode and cmbIcon.Tag carry the
' user's choices from those handlers to cmdSave_Click, which writes the database first and then
' mirrors the change into dsFlg so the grid updates without a reload.
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports GalbeRio

Namespace ZenvaVan
Public Class frmFlag
    Private dsFlg As DataSet
    ''' <summary>
    ''' strRecMode is "Add", "Edit" or empty, and it decides which branch cmdSave_Click runs.
    ''' strFlagID holds the flagid of the row being shown, deleted or newly inserted.
    ''' </summary>
    Private strFlagID, strRecMode As String
    ''' <summary>
    ''' Picture editor assigned to the grid's "Flag" column so that the stored Image objects are
    ''' drawn as pictures rather than as text.
    ''' </summary>
    Private cmbImg As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    ''' <summary>
    ''' Full designed height of the form, captured in frmFlag_Load before the form is collapsed.
    ''' Comparing Me.Height against it tells the handlers whether the details panel is currently
    ''' hidden.
    ''' </summary>
    Dim strFormsize As Integer

    Private Sub cmdAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddNew.Click
        Dim blnFlgExists As Boolean
        Dim i As Integer
        Dim j As Short
        Try
            ' The expansion adds back exactly what load removed. For example, with a designed
            ' height of 400, a group of 150 and a button of 30, the collapsed height is 207, and
            ' 207 + 150 + 30 + 13 = 400. The check stops a second click from growing the form
            ' twice.
            If strFormsize <> Me.Height Then
                Me.Height = Me.Height + Me.grpFlagDetails.Height + Me.cmdSave.Height + 13
            End If
            strRecMode = "Add"
            ClearField()
            cmdAddNew.Text = "&Save"
            cmdDelete.Enabled = False
            cmdUpdate.Enabled = False
            cmdCancel.Enabled = True
            cmdSave.Enabled = True
            cmdClose.Visible = False
            FldLock(False)
            txtFlgName.Focus()
            ' Rebuilds the icon list so that a new flag can only pick an image index no existing
            ' row uses. Item(2) is FLAGIMAGEID, the third column of the load query, and VB
            ' converts the string value for the comparison with i.
            cmbIcon.Properties.Items.Clear()
            cmbIcon.Properties.SmallImages = objMain.ImgFlag
            For i = 0 To objMain.ImgFlag.Images.Count - 1
                blnFlgExists = False
                For j = 0 To dsFlg.Tables(0).Rows.Count - 1
                    If i = dsFlg.Tables(0).Rows(j).Item(2).ToString Then
                        blnFlgExists = True
                        Exit For
                    End If
                Next
                If blnFlgExists = False Then
                    cmbIcon.Properties.Items.AddRange(New System.Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", i, i)})
                End If
            Next
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error = True Then MessageBox.Show(exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' True puts the form in browse mode: the name is read-only and the grid is usable. False puts
    ''' it in edit mode: the name is editable and the grid is disabled and greyed, so the selection
    ''' cannot change while a record is being edited.
    ''' </summary>
    Private Sub FldLock(ByVal blnFlg As Boolean)
        Try
            txtFlgName.Properties.ReadOnly = blnFlg
            grdFlag.Enabled = blnFlg
            If blnFlg = True Then
                gvFlg.Appearance.Row.ForeColor = Color.Black
            Else
                gvFlg.Appearance.Row.ForeColor = Color.LightSlateGray
            End If
            ' Update and DoEvents make the colour change paint immediately instead of after the
            ' handler returns.
            grdFlag.Update()
            Application.DoEvents()

        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error = True Then MessageBox.Show(exp.ToString)
        End Try
    End Sub

    Private Sub ClearField()
        Try
            txtFlgName.Text = ""
            ' Clearing the selection leaves cmbIcon.Tag as it was, because the Tag is only written
            ' in cmbIcon_SelectedIndexChanged.
            cmbIcon.SelectedIndex = -1
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error = True Then MessageBox.Show(exp.ToString)
        End Try
    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Dim blnFlgExists As Boolean
        Dim i As Integer
        Dim j, k As Short
        Try
            strRecMode = "Edit"
            FldLock(False)
            grdFlag.Update()
            grdFlag.Refresh()
            If strFormsize <> Me.Height Then
                Me.Height = Me.Height + Me.grpFlagDetails.Height + Me.cmdSave.Height + 13
            End If
            cmdAddNew.Enabled = False
            cmdDelete.Enabled = False
            cmdSave.Enabled = True
            cmdCancel.Enabled = True
            cmdClose.Visible = False
            ' The name and id come from the first selected row, while the image and later lookups
            ' use FocusedRowHandle.
            strFlagID = gvFlg.GetRowCellValue((gvFlg.GetSelectedRows)(0), "flagid")
            txtFlgName.Text = gvFlg.GetRowCellValue((gvFlg.GetSelectedRows)(0), "FLGNAME")
            cmbIcon.Properties.Items.Clear()
            cmbIcon.Properties.SmallImages = objMain.ImgFlag
            For i = 0 To objMain.ImgFlag.Images.Count - 1
                blnFlgExists = False
                For j = 0 To dsFlg.Tables(0).Rows.Count - 1
                    ' Same exclusion as when adding, except that the image of the flag being
                    ' edited stays available, so the user can keep its current image.
                    If i = dsFlg.Tables(0).Rows(j).Item(2).ToString And i <> gvFlg.GetRowCellValue(gvFlg.FocusedRowHandle, "FLAGIMAGEID") Then
                        blnFlgExists = True
                        Exit For
                    End If
                Next
                If blnFlgExists = False Then
                    cmbIcon.Properties.Items.AddRange(New System.Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", i, i)})
                End If
            Next
            cmbIcon.Value = gvFlg.GetRowCellValue(gvFlg.FocusedRowHandle, "FLAGIMAGEID")
            ' Setting Value alone does not fire SelectedIndexChanged. Selecting the matching index
            ' does, which copies the value into cmbIcon.Tag, and that is what cmdSave_Click reads.
            For k = 0 To cmbIcon.Properties.Items.Count - 1
                If cmbIcon.Value = cmbIcon.Properties.Items(k).Value Then
                    cmbIcon.SelectedIndex = k
                    Exit For
                End If
            Next
            gvFlg.Focus()
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error = True Then MessageBox.Show(exp.ToString)
        End Try
    End Sub

    Private Sub frmFlag_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim j As Short
        Dim blnFlgExists As Boolean
        Dim dcol As DataColumn
        ' Declared with upper bound 1, so the array holds two slots. Only slot 0 is assigned.
        Dim PrimaryKeyColumns(1) As DataColumn
        Try
            LoadApplicationIcon(Me)
            strFormsize = Me.Height
            ' Collapses the form by hiding the details group, the save button row and a 13-pixel
            ' margin. The Add, Edit, Save and Cancel handlers use the same amounts to grow or
            ' shrink it.
            Me.Height = Me.Height - Me.grpFlagDetails.Height - Me.cmdSave.Height - 13
            Me.Text = "Customize Flags"
            dsFlg = New DataSet
            cmbIcon.Properties.SmallImages = objMain.ImgFlag
            objDB.cmdDataset("Select flagid,FLGNAME,FLAGIMAGEID  from flagmaster order by upper(FLGNAME)", dsFlg, "Flag")
            PrimaryKeyColumns(0) = dsFlg.Tables(0).Columns("flagid")
            For i = 0 To objMain.ImgFlag.Images.Count - 1
                blnFlgExists = False
                For j = 0 To dsFlg.Tables(0).Rows.Count - 1
                    ' Builds the initial list of unused image indices the same way cmdAddNew_Click
                    ' does, but reads the column by name and converts it with CDbl.
                    If i = CDbl(dsFlg.Tables(0).Rows(j).Item("FLAGIMAGEID").ToString) Then
                        blnFlgExists = True
                        Exit For
                    End If
                Next
                If blnFlgExists = False Then
                    cmbIcon.Properties.Items.AddRange(New System.Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", i, i)})
                End If
            Next
            ' An untyped column that holds the actual Image object for each row. It exists only in
            ' the DataSet and is never written to the database.
            dcol = New DataColumn("Flag", System.Type.GetType("System.Object"))
            dsFlg.Tables(0).Columns.Add(dcol)
            ' The primary key on flagid lets cmdSave_Click locate the edited row with Rows.Find.
            dsFlg.Tables(0).PrimaryKey = PrimaryKeyColumns
            FillFlags()
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error = True Then MessageBox.Show(exp.ToString)
        End Try
    End Sub

    Private Sub FillFlags()
        Dim i As Integer
        Try
            grdFlag.DataSource = dsFlg.Tables(0)
            gvFlg.PopulateColumns()
            gvFlg.Columns.Item("FLGNAME").Caption = "Flag Name"
            cmbImg = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
            ' Hides the id and image-index columns, so the grid shows only the name and the
            ' picture.
            gvFlg.Columns("flagid").VisibleIndex = -1
            gvFlg.Columns("FLAGIMAGEID").VisibleIndex = -1
            For i = 0 To dsFlg.Tables(0).Rows.Count - 1
                ' Copies the image at the row's FLAGIMAGEID index from the shared image list into
                ' the "Flag" column.
                dsFlg.Tables(0).Rows(i)("Flag") = objMain.ImgFlag.Images.Item(dsFlg.Tables(0).Rows(i).Item(2))
            Next
            grdFlag.RepositoryItems.Add(cmbImg)
            ' The picture editor is attached to the column, but editing is then switched off, so
            ' images can be shown but not changed in the grid.
            gvFlg.Columns.Item("Flag").OptionsColumn.AllowEdit = True
            gvFlg.Columns.Item("Flag").ColumnEdit = cmbImg
            gvFlg.Columns.Item("Flag").OptionsColumn.AllowEdit = False
            gvFlg.Columns.Item("FLGNAME").Width = 150
            gvFlg.Columns.Item("Flag").Caption = "Flag Image"
            ' Edit and Delete are only enabled when a row exists to act on.
            If gvFlg.RowCount > 0 Then
                cmdUpdate.Enabled = True
                cmdDelete.Enabled = True
            Else
                cmdUpdate.Enabled = False
                cmdDelete.Enabled = False
            End If
            ClearField()
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error = True Then MessageBox.Show(exp.ToString)
        End Try
    End Sub

    Private Sub grdFlag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdFlag.Click
        Try
            ' Shows the clicked row in the details area and resets the form to browse mode, with
            ' an empty strRecMode.
            If gvFlg.RowCount > 0 AndAlso (gvFlg.GetSelectedRows)(0) <> -1 Then
                cmdAddNew.Text = "&Add"
                cmdUpdate.Text = "&Edit"
                strFlagID = gvFlg.GetRowCellValue((gvFlg.GetSelectedRows)(0), "flagid")
                txtFlgName.Text = gvFlg.GetRowCellValue((gvFlg.GetSelectedRows)(0), "FLGNAME")
                cmbIcon.Properties.Items.Clear()
                ' The combo is reduced to the single image of the clicked row. Selecting index 0
                ' fires SelectedIndexChanged, so cmbIcon.Tag holds that row's image index.
                cmbIcon.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", CInt(gvFlg.GetRowCellValue(gvFlg.FocusedRowHandle, "FLAGIMAGEID")), CInt(gvFlg.GetRowCellValue(gvFlg.FocusedRowHandle, "FLAGIMAGEID"))))
                cmbIcon.SelectedIndex = 0
                cmdDelete.Enabled = True
                cmdUpdate.Enabled = True
                cmdAddNew.Enabled = True
                cmdCancel.Enabled = False
                strRecMode = ""
            Else
                cmdUpdate.Enabled = False
            End If
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error = True Then MessageBox.Show(exp.ToString)
        End Try
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Try
            strFlagID = gvFlg.GetRowCellValue((gvFlg.GetSelectedRows)(0), "flagid")
            ' A negative handle means no data row is selected, so nothing is deleted.
            If (gvFlg.GetSelectedRows)(0) >= 0 Then
                If DevExpress.XtraEditors.XtraMessageBox.Show(MainModule.Message("A268"), "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' The flag is removed from FLAGMASTER and from FLAGASSIGN, and only after both
                    ' statements is the grid row deleted. Doubling single quotes keeps the id
                    ' inside the SQL string literal.
                    objDB.cmdExecuteNonQuery("Delete from FLAGMASTER where FLAGID ='" & Replace(strFlagID, "'", "''") & "'")
                    objDB.cmdExecuteNonQuery("Delete from FLAGASSIGN where FLAGID ='" & Replace(strFlagID, "'", "''") & "'")
                    gvFlg.DeleteRow((gvFlg.GetSelectedRows)(0))
                    ' AcceptChanges drops the deleted row from the table. Without it, the row
                    ' would stay in Deleted state, and the Rows loops in the Add and Edit handlers
                    ' would fail when they read its values.
                    dsFlg.Tables(0).AcceptChanges()
                End If
            End If
            If gvFlg.RowCount = 0 Then
                cmdDelete.Enabled = False
                cmdUpdate.Enabled = False
            Else
                cmdDelete.Enabled = True
                cmdUpdate.Enabled = True
            End If
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error = True Then MessageBox.Show(exp.ToString)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' Returns to browse mode and reloads the name from the focused row, which discards any
            ' typed changes. Unlike cmdSave_Click, it does not reset strRecMode.
            FldLock(True)
            strFlagID = gvFlg.GetRowCellValue(gvFlg.FocusedRowHandle, "flagid")
            txtFlgName.Text = gvFlg.GetRowCellValue(gvFlg.FocusedRowHandle, "FLGNAME")
            cmdAddNew.Enabled = True
            cmdDelete.Enabled = True
            cmdClose.Visible = True
            Me.Height = Me.Height - Me.grpFlagDetails.Height - Me.cmdSave.Height - 13
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error = True Then MessageBox.Show(exp.ToString)
        End Try
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim drRow, drs As DataRow
        Dim c As String
        Try
            ' Both a name and an icon are required. cmbIcon.Tag is only set when the user, or
            ' code, changes the combo selection.
            If txtFlgName.Text.Trim = "" Or cmbIcon.Tag Is Nothing OrElse cmbIcon.Tag.ToString = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(MainModule.Message("A189"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            Else
                If strRecMode = "Add" Then
                    ' Rejects the new flag if another flag already has the same name or the same
                    ' image index, so both stay unique in FLAGMASTER.
                    c = objDB.cmdExecuteScalar("Select count(*) from FLAGMASTER WHERE FLGNAME ='" & _
                    Replace(txtFlgName.Text.Trim, "'", "''") & "' OR FLAGIMAGEID =" & cmbIcon.Tag)
                    If CDbl(c) > 0 Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(MainModule.Message("A194"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    ' The new id comes from MainModule.Max_ID over FLAGID cast to an integer, and
                    ' it is stored as text.
                    strFlagID = CStr(MainModule.Max_ID("cast(FLAGID as integer)", "FLAGMASTER"))
                    objDB.cmdExecuteNonQuery("Insert into FLAGMASTER VALUES('" & strFlagID.Trim() & "','" & Replace(txtFlgName.Text.Trim, "'", "''") & "'," & cmbIcon.Tag & ")")
                    ' The new row is added to dsFlg directly, with its image, so the grid shows it
                    ' without re-querying the database.
                    drRow = dsFlg.Tables(0).NewRow
                    drRow("flagid") = strFlagID.Trim()
                    drRow("FLGNAME") = txtFlgName.Text.Trim
                    drRow("FLAGIMAGEID") = cmbIcon.Tag
                    drRow("Flag") = objMain.ImgFlag.Images.Item(cmbIcon.Tag)
                    dsFlg.Tables(0).Rows.Add(drRow)
                    gvFlg.RefreshData()
                    cmdDelete.Enabled = True
                    cmdUpdate.Enabled = True
                    cmdCancel.Enabled = False
                ElseIf strRecMode = "Edit" Then
                    ' Same uniqueness check as for Add, but the flag being edited is left out by
                    ' its id, so keeping its own name or image is allowed.
                    c = objDB.cmdExecuteScalar("Select count(*) from FLAGMASTER WHERE FLAGID <> '" & Replace(gvFlg.GetRowCellValue(gvFlg.FocusedRowHandle, "flagid").ToString, "'", "''") & "'AND (FLGNAME ='" & _
                Replace(txtFlgName.Text.Trim, "'", "''") & "' OR FLAGIMAGEID =" & cmbIcon.Tag & ")")
                    If CDbl(c) > 0 Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(MainModule.Message("A194"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    objDB.cmdExecuteNonQuery("Update FLAGMASTER SET FLGNAME ='" & Replace(txtFlgName.Text.Trim, "'", "''") & "',FLAGIMAGEID =" & cmbIcon.Tag & " where FLAGID ='" & _
                    Replace(gvFlg.GetRowCellValue(gvFlg.FocusedRowHandle, "flagid").ToString, "'", "''") & "'")
                    gvFlg.SetRowCellValue(gvFlg.FocusedRowHandle, "FLGNAME", txtFlgName.Text.Trim)
                    gvFlg.SetRowCellValue(gvFlg.FocusedRowHandle, "FLAGIMAGEID", cmbIcon.Tag)
                    ' The grid cells were set above, and the DataRow found through the primary key
                    ' is written again here, including the image column, which must be rebuilt
                    ' from the new index.
                    drs = dsFlg.Tables(0).Rows.Find(gvFlg.GetRowCellValue(gvFlg.FocusedRowHandle, "flagid").ToString)
                    drs(0) = gvFlg.GetRowCellValue(gvFlg.FocusedRowHandle, "flagid").ToString
                    drs(1) = txtFlgName.Text.Trim
                    drs(2) = cmbIcon.Tag
                    drs("Flag") = objMain.ImgFlag.Images.Item(cmbIcon.Tag)
                    gvFlg.RefreshData()
                    cmdAddNew.Enabled = True
                    cmdDelete.Enabled = True
                    cmdCancel.Enabled = False
                End If
            End If
            ' Common exit for both modes: clear the mode, return to browse mode and collapse the
            ' details area by the same amount used at load.
            strRecMode = ""
            FldLock(True)
            cmdClose.Visible = True
            Me.Height = Me.Height - Me.grpFlagDetails.Height - Me.cmdSave.Height - 13
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error = True Then MessageBox.Show(exp.ToString)
        End Try
    End Sub

    Private Sub cmbIcon_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbIcon.SelectedIndexChanged
        Try
            ' Tag holds the chosen image index. cmdSave_Click reads it both for validation and as
            ' the FLAGIMAGEID value in its SQL.
            cmbIcon.Tag = cmbIcon.Value
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error = True Then MessageBox.Show(exp.ToString)
        End Try

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
End Namespace
