' Drives two panels of the cabinet wizard: an icon picker and a profile checklist. The icon picker
' fills a card view from the iconmaster table. A double-click or OK copies the focused card's
' image bytes and id into PictIcon and then hides pnlIcon; the add/remove link reloads the list
' after a modal FrmIcon closes. The profile grid is bound to the in-memory dtProfile, which
' CreateProfileTable must shape before ProfileData fills it, either with every profile added or
' with the selections of the chosen profile template. The check-edit handlers keep the Add and
' Default string columns consistent, and errors go to WriteLog and are shown only when show_error
' is set.
Imports System.Data
Imports System.Math
Imports DevExpress.XtraTreeList.Nodes
Imports System.DateTime
Imports DevExpress.XtraGrid
Imports DevExpress.Utils
Imports GalbeRio
Namespace ZenvaVan
Partial Public Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Profile"
#Region "Icon"
    ''' <summary>
    ''' Draws a 2-pixel blue frame around the selected card's value, grown beyond the cell bounds;
    ''' e.Handled stays False, so the grid still does its default painting of the value.
    ''' </summary>
    Private Sub layoutIcon_CustomDrawCardFieldValue(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles layoutIcon.CustomDrawCardFieldValue
        Try
            If layoutIcon.IsRowSelected(e.RowHandle) Then
                Dim Pic As System.Drawing.Graphics = e.Graphics
                Dim borderPen As New System.Drawing.Pen(System.Drawing.Color.Blue, 2)
                ' Example: bounds (10,10,20,20) give the frame (8,8,24,24), so the 2-pixel pen
                ' runs just outside the area the value occupies.
                Dim RectA As New System.Drawing.Rectangle(e.Bounds.X - 2, e.Bounds.Y - 2, e.Bounds.Width + 4, e.Bounds.Height + 4)
                Pic.DrawRectangle(borderPen, RectA)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Double-clicking a card applies it the same way as the OK button does.
    ''' </summary>
    Private Sub layoutIcon_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles layoutIcon.DoubleClick
        Try
            Call ChangeIcon()
            pnlIcon.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The list is reloaded from the database every time the panel opens, so it reflects the
    ''' current iconmaster rows.
    ''' </summary>
    Private Sub lnkChangeIcon_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles lnkChangeIcon.OpenLink
        Call LoadIcon()
        pnlIcon.Visible = True
    End Sub
    ''' <summary>
    ''' Closing only hides the panel; PictIcon keeps its current image and Tag.
    ''' </summary>
    Private Sub cmdIconClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdIconClose.Click
        pnlIcon.Visible = False
    End Sub
    Private Sub cmdIconOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdIconOk.Click
        Try
            Call ChangeIcon()
            pnlIcon.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the iconmaster rows whose icontype is 'D' with select *, so column positions come from
    ''' the table: index 1 is treated as the image column and indexes 0 and 2 are hidden. Each call
    ''' replaces the data source, repopulates the columns and reapplies every setting below.
    ''' </summary>
    Private Sub LoadIcon()
        Try
            Dim dsIcon As New DataSet
            objDB.cmdDataset("select * from iconmaster where icontype='D'", dsIcon, Nothing)
            gdIcon.DataSource = dsIcon.Tables(0)
            layoutIcon.PopulateColumns(dsIcon.Tables(0))
            layoutIcon.TemplateCard.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
            layoutIcon.OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.MultiRow
            ' Byte-array mode lets the editor show the raw image bytes held in the column, the
            ' same form ChangeIcon copies into PictIcon.
            RepoPict.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.ByteArray
            RepoPict.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.StretchVertical
            RepoPict.ShowMenu = False
            ' The 20x20 sizes on the card, the field and CardMinSize together keep each card an
            ' icon-sized tile.
            layoutIconCard.Size = New System.Drawing.Size(20, 20)
            layoutIcon.OptionsSelection.MultiSelect = False
            layoutIcon.Columns(1).LayoutViewField.TextVisible = False
            CType(layoutIcon.Columns(1).LayoutViewField, DevExpress.XtraLayout.LayoutControlItem).AllowHotTrack = True
            layoutIcon.Columns(1).LayoutViewField.Padding = New DevExpress.XtraLayout.Utils.Padding(0)
            CType(layoutIcon.Columns(1).LayoutViewField, DevExpress.XtraLayout.LayoutControlItem).MinSize = New Size(20, 20)
            CType(layoutIcon.Columns(1).LayoutViewField, DevExpress.XtraLayout.LayoutControlItem).MaxSize = New Size(20, 20)
            layoutIcon.OptionsBehavior.Editable = False
            layoutIcon.Columns(1).OptionsColumn.AllowSort = DefaultBoolean.False
            layoutIcon.Columns(1).OptionsFilter.AllowFilter = True
            layoutIcon.Columns(1).OptionsFilter.AllowAutoFilter = True
            layoutIcon.Columns(1).OptionsColumn.AllowFocus = True
            layoutIcon.Columns(1).ColumnEdit = RepoPict
            CType(layoutIcon.Columns(1).LayoutViewField, DevExpress.XtraLayout.LayoutControlItem).SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
            layoutIcon.OptionsFilter.AllowFilterEditor = False
            layoutIcon.Columns(0).Visible = False
            layoutIcon.Columns(2).Visible = False
            layoutIcon.CardMinSize = New System.Drawing.Size(20, 20)
            layoutIcon.OptionsView.PartialCardWrapThreshold = layoutIcon.CardMinSize.Width
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' FrmIcon is shown modally and disposed before LoadIcon runs, so the list picks up whatever
    ''' the dialog changed.
    ''' </summary>
    Private Sub hypAddRemove_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hypAddRemove.OpenLink
        Try
            Dim c As New FrmIcon(1)
            c.ShowDialog()
            c.Dispose()
            Call LoadIcon()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing when no card is selected; otherwise the focused card's ICON bytes become the
    ''' picture and its ICONID is stored in PictIcon.Tag.
    ''' </summary>
    Private Sub ChangeIcon()
        Try
            If layoutIcon.SelectedRowsCount > 0 Then
                PictIcon.Properties.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.ByteArray
                PictIcon.EditValue = layoutIcon.GetFocusedRowCellValue("ICON")
                PictIcon.Tag = layoutIcon.GetFocusedRowCellValue("ICONID")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region
#Region "Profile"
    ''' <summary>
    ''' Maps the stored Add value to a check state by its text, so Boolean True, the string "1" and
    ''' "Yes" all show as checked, and any text outside the six listed shows as indeterminate.
    ''' </summary>
    Private Sub rpiChkReq_QueryCheckStateByValue(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.QueryCheckStateByValueEventArgs) Handles rpiChkReq.QueryCheckStateByValue
        Dim str As String = e.Value.ToString
        Select Case str
            Case "True", "Yes", "1"
                e.CheckState = CheckState.Checked
            Case "False", "No", "0"
                e.CheckState = CheckState.Unchecked
            Case Else
                e.CheckState = CheckState.Indeterminate
        End Select
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Turns a clicked check state back into a value of the type the editor currently holds
    ''' (Boolean, String or Integer) and enforces the profile rules on the grid. For string values
    ''' it also writes Add straight to the focused row, so the counts below already see the new
    ''' value.
    ''' </summary>
    Private Sub rpiChkReq_QueryValueByCheckState(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.QueryValueByCheckStateEventArgs) Handles rpiChkReq.QueryValueByCheckState
        Dim editor As DevExpress.XtraEditors.CheckEdit = CType(sender, DevExpress.XtraEditors.CheckEdit)
        Dim val As Object = editor.EditValue
        Dim i As Short
        Select Case e.CheckState
            Case CheckState.Checked
                If TypeOf val Is Boolean Then
                    e.Value = True
                ElseIf TypeOf val Is String Then
                    e.Value = "1"
                    gvProfile.SetFocusedRowCellValue("Add", "1")
                ElseIf TypeOf val Is Integer Then
                    e.Value = 1
                Else
                    e.Value = Nothing
                End If
                ' The count stops at 2 because only zero versus non-zero matters; if no row is the
                ' default yet, the profile just added becomes the default.
                Dim iCount As Short
                For i = 0 To gvProfile.RowCount - 1
                    If gvProfile.GetRowCellValue(i, "Default") = "1" Then
                        iCount = iCount + 1
                        If iCount > 1 Then
                            Exit For
                        End If
                    End If
                Next
                If iCount = 0 Then
                    gvProfile.SetFocusedRowCellValue("Default", "1")
                End If
            Case CheckState.Unchecked
                If TypeOf val Is Boolean Then
                    e.Value = False
                ElseIf TypeOf val Is String Then
                    e.Value = "0"
                    gvProfile.SetFocusedRowCellValue("Add", "0")
                ElseIf TypeOf val Is Integer Then
                    e.Value = 0
                Else
                    e.Value = Nothing
                End If
                e.Handled = True
                ' Unchecking: count the rows still added, again stopping after two.
                Dim j, l As Short
                Dim b As Boolean = False
                Dim iCount As Short
                For j = 0 To gvProfile.RowCount - 1
                    If gvProfile.GetRowCellValue(j, "Add") = "1" Then
                        iCount = iCount + 1
                        If iCount > 1 Then
                            Exit For
                        End If
                    End If
                Next
                ' Example: if only one profile was added and the user unchecks it, the string path
                ' has already written "0", so the count is 0. e.Value is then set back to the
                ' checked value, keeping the profile added, and b stops the default from being
                ' moved.
                If iCount = 0 Then
                    If TypeOf val Is Boolean Then
                        e.Value = True
                    ElseIf TypeOf val Is String Then
                        e.Value = "1"
                    ElseIf TypeOf val Is Integer Then
                        e.Value = 1
                    Else
                        e.Value = Nothing
                    End If
                    b = True
                End If
                ' Otherwise the default is cleared on every row and given to the first row, by row
                ' index, that is still added. Example: rows A (added, default), B (added) and C
                ' (not added); unchecking A leaves B as the only added row, so B becomes the
                ' default.
                If b = False Then
                    Dim k As Short
                    For k = 0 To gvProfile.RowCount - 1
                        gvProfile.SetRowCellValue(k, "Default", "0")
                    Next
                    For l = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(l, "Add") = "1" Then
                            gvProfile.SetRowCellValue(l, "Default", "1")
                            Exit For
                        End If

                    Next
                End If
            ' The indeterminate state maps to False, "?" or -1, depending on the type the editor
            ' holds.
            Case Else
                If TypeOf val Is Boolean Then
                    e.Value = False
                ElseIf TypeOf val Is String Then
                    e.Value = "?"
                ElseIf TypeOf val Is Integer Then
                    e.Value = -1
                Else
                    e.Value = Nothing
                End If
        End Select
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Whatever the click, the focused row ends up as the default only if it is added. An added row
    ''' always becomes the sole default, because all others are cleared, and cannot be unchecked
    ''' this way; a row that is not added is forced back to "0". AcceptChanges after each write
    ''' commits dtProfile, so its rows carry no pending changes afterwards.
    ''' </summary>
    Private Sub rpiDefault_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rpiDefault.CheckStateChanged
        Try
            Dim blnDefaultCheck As Boolean = False
            Dim intRow As Short = gvProfile.FocusedRowHandle
            Dim intCheckCount As Short = 0
            If gvProfile.GetRowCellValue(intRow, "Add") = "1" Then
                gvProfile.SetRowCellValue(intRow, "Default", "1")
                dtProfile.AcceptChanges()
                blnDefaultCheck = True
            Else
                gvProfile.SetRowCellValue(intRow, "Default", "0")
                dtProfile.AcceptChanges()
                blnDefaultCheck = False
            End If
            ' The loop runs over all rows but only acts when the focused row took the default.
            For intCheckCount = 0 To gvProfile.RowCount - 1
                If blnDefaultCheck = True Then
                    If intCheckCount <> intRow Then
                        gvProfile.SetRowCellValue(intCheckCount, "Default", "0")
                        dtProfile.AcceptChanges()
                    End If
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Order matters: ProfileData writes the Add, ProfileID and Default columns that
    ''' CreateProfileTable adds to dtProfile and shows in the grid.
    ''' </summary>
    Private Sub LoadProfile()
        Try
            Call CreateProfileTable()
            Call ProfileData()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds the five string columns of dtProfile and binds the table to gdProfile. Column names
    ''' must be unique in a DataTable, so this runs once per dtProfile.
    ''' </summary>
    Private Sub CreateProfileTable()
        Try
            Dim colProfile(5) As System.Data.DataColumn
            colProfile(0) = New DataColumn("Add", Type.GetType("System.String"))
            colProfile(1) = New DataColumn("ProfileID", Type.GetType("System.String"))
            colProfile(2) = New DataColumn("Profile Name", Type.GetType("System.String"))
            colProfile(3) = New DataColumn("Description", Type.GetType("System.String"))
            colProfile(4) = New DataColumn("Default", Type.GetType("System.String"))
            dtProfile.Columns.AddRange(colProfile)
            gdProfile.DataSource = dtProfile
            ' Both check editors store "1" and "0" in the string columns and show a null as
            ' unchecked. Because rpiChkReq and rpiDefault are bound with Handles, assigning new
            ' repository items to them moves this file's event handlers onto the new instances.
            rpiChkReq = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            rpiChkReq.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
            rpiChkReq.ValueChecked = "1"
            rpiChkReq.ValueUnchecked = "0"
            rpiChkReq.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiChkReq)
            gvProfile.Columns.Item("Add").ColumnEdit = rpiChkReq
            gvProfile.Columns.Item("Default").VisibleIndex = 4
            rpiDefault = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            rpiDefault.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
            rpiDefault.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Standard
            rpiDefault.ValueChecked = "1"
            rpiDefault.ValueUnchecked = "0"
            rpiDefault.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiDefault)
            gvProfile.Columns.Item("Default").ColumnEdit = rpiDefault
            ' VisibleIndex -1 hides ProfileID from view while keeping it in the table for template
            ' matching in ProfileData.
            gvProfile.Columns.Item("ProfileID").VisibleIndex = -1
            gvProfile.Columns.Item("Profile Name").Caption = "Profile"
            gvProfile.Columns.Item("Description").Caption = "Description"
            gvProfile.Columns.Item("Add").Width = 40
            gvProfile.Columns.Item("Profile Name").Width = 100
            gvProfile.Columns.Item("Description").Width = 200
            gvProfile.Columns.Item("Default").Width = 55
            gvProfile.Columns.Item("Profile Name").OptionsColumn.AllowEdit = False
            gvProfile.Columns.Item("Default").OptionsColumn.AllowEdit = True
            gvProfile.Columns.Item("Add").OptionsColumn.AllowEdit = True
            gvProfile.OptionsSelection.EnableAppearanceFocusedCell = False
            gvProfile.Columns.Item("Add").SortOrder = DevExpress.Data.ColumnSortOrder.None
            gvProfile.Columns.Item("Default").SortOrder = DevExpress.Data.ColumnSortOrder.None
            gvProfile.OptionsCustomization.AllowGroup = False
            gvProfile.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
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
    ''' <summary>
    ''' Rebuilds dtProfile from the profile table on every call, so earlier Add and Default marks
    ''' are lost. Each row starts with Add and Default at 0, stored as "0" in the string columns.
    ''' </summary>
    Private Sub ProfileData(Optional ByVal blnProfileTemplet As Boolean = False)
        Try
            Dim drProfile As DataRow
            Dim dsProfile As DataSet
            Dim i As Integer
            Dim dtProfileTemplate As DataTable
            Dim j As Integer
            dtProfile.Clear()
            dsProfile = objDB.cmdDataset("Select profileid,profilename,profiledesc from profile")
            For i = 0 To dsProfile.Tables(0).Rows.Count - 1
                drProfile = dtProfile.NewRow
                drProfile.Item(0) = 0
                drProfile.Item(1) = dsProfile.Tables(0).Rows(i).Item("PROFILEID")
                drProfile.Item(2) = dsProfile.Tables(0).Rows(i).Item("PROFILENAME")
                drProfile.Item(3) = dsProfile.Tables(0).Rows(i).Item("PROFILEDESC")
                drProfile.Item(4) = 0
                dtProfile.Rows.Add(drProfile)
            Next
            ' Without a template, every profile is added and the first grid row becomes the
            ' default.
            If blnProfileTemplet = False Then
                For i = 0 To gvProfile.RowCount - 1
                    gvProfile.SetRowCellValue(i, gvProfile.Columns.Item("Add"), "1")
                Next
                gvProfile.SetRowCellValue(0, "Default", "1")
            Else
                dtProfileTemplate = New DataTable
                dtProfileTemplate = objDB.cmdDataTable("select * from profiletemplate where PROFTEMPID ='" & Replace(Convert.ToString(lkupProfieTemplate.EditValue), "'", "''") & "'")
                For i = 0 To dtProfileTemplate.Rows.Count - 1
                    For j = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(j, gvProfile.Columns.Item("ProfileID")) = dtProfileTemplate.Rows(i).Item("PROFILEID") Then
                            gvProfile.SetRowCellValue(j, gvProfile.Columns.Item("Add"), "1")
                            If dtProfileTemplate.Rows(i).Item("DEFAULTPROFILE") = "1" Then
                                gvProfile.SetRowCellValue(j, gvProfile.Columns.Item("Default"), "1")
                            Else
                                gvProfile.SetRowCellValue(j, gvProfile.Columns.Item("Default"), "0")
                            End If
                        End If
                    Next
                Next
                dtProfileTemplate.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' The command object of objDB is disposed whether or not loading succeeded.
            objDB.sqlcmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' If the lookup is disabled when its popup closes, the template checkbox is cleared, which
    ''' fires chkFromTempProfile_CheckedChanged and makes the grid editable again.
    ''' </summary>
    Private Sub lkupProfieTemplate_Closed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles lkupProfieTemplate.Closed
        If lkupProfieTemplate.Enabled = False Then
            chkFromTempProfile.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Choosing another template reloads the grid only while template mode is on and a value is
    ''' set.
    ''' </summary>
    Private Sub lkupProfieTemplate_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupProfieTemplate.EditValueChanged
        Try
            If chkFromTempProfile.Checked = True Then
                If lkupProfieTemplate.EditValue <> "" Then
                    Call ProfileData(True)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' In template mode the grid is read-only and filled from the chosen template, so Add and
    ''' Default follow the template alone. Leaving template mode makes the grid editable again but
    ''' keeps the current marks, since no reload happens.
    ''' </summary>
    Private Sub chkFromTempProfile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFromTempProfile.CheckedChanged
        Try
            If chkFromTempProfile.Checked = True Then
                lkupProfieTemplate.Enabled = True
                gvProfile.OptionsBehavior.Editable = False
                If lkupProfieTemplate.EditValue <> "" Then
                    Call ProfileData(True)
                End If
                ShowTemplateList("Profile")
            Else
                gvProfile.OptionsBehavior.Editable = True
                lkupProfieTemplate.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

#End Region

#End Region


End Class
End Namespace
