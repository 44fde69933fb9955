' Partial form code that loads template settings, refreshes the main window after an item's
' properties are saved, and runs the profile grid's check box rules. AuditTemplateData and
' ShowTemplateList read template rows through objDB and push them into check boxes and lookup
' editors. CheckLinkFile and UpdateInfo work from strFileFolderID and drObj, and UpdateInfo writes
' the edited values back into objMain's tree, tabs, active grid and info panel. The grid handlers
' keep at least one row marked for Add and keep a single default row, raising blnProfile and
' enabling CmdApply so the change can be applied later.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraBars
Imports System.IO
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Routines"


    ''' <summary>
    ''' Sets the audit check boxes from one character each of the template's AUDITFLG string.
    ''' Passing Nothing, or an ID with no matching row, leaves every box unchanged.
    ''' </summary>
    Private Sub AuditTemplateData(Optional ByVal strAuditTemplate As String = Nothing)
        Dim dsAudTem As New DataSet
        Try
            If Not strAuditTemplate Is Nothing Then
                ' Single quotes in the ID are doubled so the ID can sit inside the quoted SQL
                ' literal.
                objDB.cmdDataset("select * from audittemplate where AUDITTEMPID ='" & strAuditTemplate.Replace("'", "''") & "'", dsAudTem, "AuditSetting")
                If dsAudTem.Tables(0).Rows.Count > 0 Then
                    ' Character positions 1 to 16 map to the sixteen boxes in order, and position
                    ' 0 is never read. Each character is parsed as an integer, where 0 gives False
                    ' and any other number gives True. For example, "01100000000000001" checks
                    ' chkView, chkAdd and chkPerDeleted only. A flag string shorter than 17
                    ' characters, or a non-digit in a read position, throws, and any boxes set
                    ' before that point keep their new state.
                    chkView.Checked = Convert.ToBoolean(Convert.ToInt32(dsAudTem.Tables("AuditSetting").Rows(0)("AUDITFLG").ToString.Substring(1, 1)))
                    chkAdd.Checked = Convert.ToBoolean(Convert.ToInt32(dsAudTem.Tables("AuditSetting").Rows(0)("AUDITFLG").ToString.Substring(2, 1)))
                    chkCopy.Checked = Convert.ToBoolean(Convert.ToInt32(dsAudTem.Tables("AuditSetting").Rows(0)("AUDITFLG").ToString.Substring(3, 1)))
                    chkRoute.Checked = Convert.ToBoolean(Convert.ToInt32(dsAudTem.Tables("AuditSetting").Rows(0)("AUDITFLG").ToString.Substring(4, 1)))
                    chkRename.Checked = Convert.ToBoolean(Convert.ToInt32(dsAudTem.Tables("AuditSetting").Rows(0)("AUDITFLG").ToString.Substring(5, 1)))
                    chkMove.Checked = Convert.ToBoolean(Convert.ToInt32(dsAudTem.Tables("AuditSetting").Rows(0)("AUDITFLG").ToString.Substring(6, 1)))
                    chkCheckedin.Checked = Convert.ToBoolean(Convert.ToInt32(dsAudTem.Tables("AuditSetting").Rows(0)("AUDITFLG").ToString.Substring(7, 1)))
                    chkCheckedout.Checked = Convert.ToBoolean(Convert.ToInt32(dsAudTem.Tables("AuditSetting").Rows(0)("AUDITFLG").ToString.Substring(8, 1)))
                    chkVersion.Checked = Convert.ToBoolean(Convert.ToInt32(dsAudTem.Tables("AuditSetting").Rows(0)("AUDITFLG").ToString.Substring(9, 1)))
                    ChkAudit.Checked = Convert.ToBoolean(Convert.ToInt32(dsAudTem.Tables("AuditSetting").Rows(0)("AUDITFLG").ToString.Substring(10, 1)))
                    chkProfile.Checked = Convert.ToBoolean(Convert.ToInt32(dsAudTem.Tables("AuditSetting").Rows(0)("AUDITFLG").ToString.Substring(11, 1)))
                    chkSecurity.Checked = Convert.ToBoolean(Convert.ToInt32(dsAudTem.Tables("AuditSetting").Rows(0)("AUDITFLG").ToString.Substring(12, 1)))
                    chkChangedOwner.Checked = Convert.ToBoolean(Convert.ToInt32(dsAudTem.Tables("AuditSetting").Rows(0)("AUDITFLG").ToString.Substring(13, 1)))
                    chkMoved2Trash.Checked = Convert.ToBoolean(Convert.ToInt32(dsAudTem.Tables("AuditSetting").Rows(0)("AUDITFLG").ToString.Substring(14, 1)))
                    chkRestore.Checked = Convert.ToBoolean(Convert.ToInt32(dsAudTem.Tables("AuditSetting").Rows(0)("AUDITFLG").ToString.Substring(15, 1)))
                    chkPerDeleted.Checked = Convert.ToBoolean(Convert.ToInt32(dsAudTem.Tables("AuditSetting").Rows(0)("AUDITFLG").ToString.Substring(16, 1)))

                End If
            End If
        Catch excep As Exception
            ' Every failure is written to the log, and it is shown to the user only when
            ' show_error is set.
            WriteLog(excep.ToString)
            If show_error = True Then
                MessageBox.Show(excep.ToString)
            End If
        Finally
            ' Runs on both the success and the failure path, so the DataSet is released either
            ' way.
            dsAudTem.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Fills and opens the template lookup for "Profile", "Security" or "Audit", which use TEMPTYPE
    ''' 'PF', 'SE' and 'AT'. Each lists only rows with USERTEMPLATE = 1. Any other argument does
    ''' nothing.
    ''' </summary>
    Private Sub ShowTemplateList(ByVal strProfileType As String)
        Dim ds As New DataSet
        Try
            Select Case strProfileType
                Case "Profile"
                    ' Clears the current selection before the list is rebound, so no earlier
                    ' template stays chosen.
                    lkupProfieTemplate.EditValue = ""
                    ' ds is replaced by the DataSet that cmdDataset returns, and the Finally block
                    ' disposes that one.
                    ds = objDB.cmdDataset("Select TEMPLATEID,TEMPNAME,TEMPDESC as Description  from TEMPLATEMASTER WHERE TEMPTYPE = 'PF' and  USERTEMPLATE = 1")
                    lkupProfieTemplate.Properties.Columns.Clear()
                    ' Only the Profile branch detaches the old source before binding the new
                    ' table.
                    lkupProfieTemplate.Properties.DataSource = Nothing
                    lkupProfieTemplate.Properties.DataSource = ds.Tables(0)
                    ' Columns(n).ToString yields the column names TEMPLATEID, TEMPNAME and
                    ' Description (the alias), so the lookup columns follow the query's select
                    ' order.
                    lkupProfieTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(0).ToString))
                    lkupProfieTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(1).ToString))
                    lkupProfieTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(2).ToString))
                    ' The editor shows TEMPNAME and stores TEMPLATEID as its value. The ID column
                    ' is captioned but then hidden.
                    lkupProfieTemplate.Properties.DisplayMember = ds.Tables(0).Columns(1).ToString
                    lkupProfieTemplate.Properties.ValueMember = ds.Tables(0).Columns(0).ToString
                    lkupProfieTemplate.Properties.Columns(0).Caption = "ID"
                    lkupProfieTemplate.Properties.Columns(1).Caption = "Profile"
                    lkupProfieTemplate.Properties.Columns(0).Visible = False
                    lkupProfieTemplate.Properties.GetDataSourceRowByDisplayValue(lkupProfieTemplate.EditValue)
                    lkupProfieTemplate.SendToBack()
                    lkupProfieTemplate.Visible = True
                    ' Opens the drop-down straight away and moves focus to it, so the user picks a
                    ' template right after this call.
                    lkupProfieTemplate.ShowPopup()
                    lkupProfieTemplate.Focus()

                Case "Security"
                    lkupSecurityTemplate.EditValue = ""
                    ' The same binding as the Profile case, but on the Security lookup and with
                    ' TEMPTYPE 'SE'.
                    ds = objDB.cmdDataset("Select TEMPLATEID,TEMPNAME,TEMPDESC as Description  from TEMPLATEMASTER WHERE TEMPTYPE = 'SE' and  USERTEMPLATE = 1")
                    lkupSecurityTemplate.Properties.Columns.Clear()
                    lkupSecurityTemplate.Properties.DataSource = ds.Tables(0)
                    lkupSecurityTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(0).ToString))
                    lkupSecurityTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(1).ToString))
                    lkupSecurityTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(2).ToString))
                    lkupSecurityTemplate.Properties.DisplayMember = ds.Tables(0).Columns(1).ToString
                    lkupSecurityTemplate.Properties.ValueMember = ds.Tables(0).Columns(0).ToString
                    lkupSecurityTemplate.Properties.Columns(0).Caption = "ID"
                    lkupSecurityTemplate.Properties.Columns(1).Caption = "Security"
                    lkupSecurityTemplate.Properties.Columns(0).Visible = False
                    lkupSecurityTemplate.Properties.GetDataSourceRowByDisplayValue(lkupSecurityTemplate.EditValue)
                    lkupSecurityTemplate.SendToBack()
                    lkupSecurityTemplate.Visible = True
                    lkupSecurityTemplate.ShowPopup()
                    lkupSecurityTemplate.Focus()

                Case "Audit"
                    lkupAuditTemplate.EditValue = ""
                    ' The same binding again for audit templates, with TEMPTYPE 'AT'.
                    ds = objDB.cmdDataset("Select TEMPLATEID,TEMPNAME,TEMPDESC as Description  from TEMPLATEMASTER WHERE TEMPTYPE = 'AT' and  USERTEMPLATE = 1")
                    lkupAuditTemplate.Properties.Columns.Clear()
                    lkupAuditTemplate.Properties.DataSource = ds.Tables(0)
                    lkupAuditTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(0).ToString))
                    lkupAuditTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(1).ToString))
                    lkupAuditTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(2).ToString))
                    lkupAuditTemplate.Properties.DisplayMember = ds.Tables(0).Columns(1).ToString
                    lkupAuditTemplate.Properties.ValueMember = ds.Tables(0).Columns(0).ToString
                    lkupAuditTemplate.Properties.Columns(0).Caption = "ID"
                    lkupAuditTemplate.Properties.Columns(1).Caption = "Audit"
                    lkupAuditTemplate.Properties.Columns(0).Visible = False
                    lkupAuditTemplate.Properties.GetDataSourceRowByDisplayValue(lkupAuditTemplate.EditValue)
                    lkupAuditTemplate.SendToBack()
                    lkupAuditTemplate.Visible = True
                    lkupAuditTemplate.ShowPopup()
                    lkupAuditTemplate.Focus()
            End Select
        Catch excep As Exception
            WriteLog(excep.ToString)
            If show_error = True Then
                MessageBox.Show(excep.ToString)
            End If
        Finally
            ' Whichever of the three cases ran, the DataSet that ds holds is disposed here.
            ds.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Shows hkLinkTo only when at least one CONTAINER row has LinkTo equal to the trimmed
    ''' strFileFolderID. Otherwise it is hidden.
    ''' </summary>
    Private Sub CheckLinkFile()

        Try
            ' A count of zero, or any count not above zero, takes the Else branch and hides the
            ' link.
            If objDB.cmdExecuteScalar("Select count(LinkTo) FROM CONTAINER  WHERE (LinkTo ='" & strFileFolderID.Trim.Replace("'", "''") & "')", False) > 0 Then
                hkLinkTo.Visible = True
            Else
                hkLinkTo.Visible = False
            End If

        Catch excep As Exception
            WriteLog(excep.ToString)
            If show_error = True Then
                MessageBox.Show(excep.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Update Information on Related Treenode,DataGrid and Tabpage
    ''' </summary>
    ''' <remarks>Updated on 02 June,2008</remarks>
    Private Sub UpdateInfo()
        ' Matching in the grid uses drObj's Name, while the new values come from the text boxes.
        ' drObj must therefore still hold the values from before the edit when this runs.
        Dim trvFolder As TreeListNode
        Dim objtab As DevExpress.XtraTab.XtraTabPage
        Dim intRow As Short
        Try
            ' A Path exactly 10 characters long is itself treated as the parent path. A longer one
            ' is reduced to its directory part, so "A\B\C" becomes "A\B".
            If drObj("Path").ToString.Length = 10 Then
                strParentFolderPath = drObj("Path").ToString
            Else
                strParentFolderPath = Path.GetDirectoryName(drObj("Path").ToString)
            End If


            ' Only IDs with the "FD" prefix go through EditHashTable here.
            If strFileFolderID.StartsWith("FD") Then
                EditHashTable(strFileFolderID, True)
            End If
            ' The tree node is found by its full Path. If no node matches, the tree update is
            ' skipped and the rest still runs.
            trvFolder = objMain.trvExplorer.FindNodeByFieldValue("Path", drObj("Path"))
            If Not trvFolder Is Nothing Then
                ' Column 0 of the node gets the new trimmed name.
                trvFolder.SetValue(0, txtName.Text.Trim)

                ' The icon index is looked up under the key "AUM" followed by the icon tag, and
                ' the same key is used for the tab and grid icons below.
                trvFolder.StateImageIndex = IconArrayMain.IndexOf("AUM" & PictIcon.Tag)
                trvFolder("ICONID") = PictIcon.Tag
                ' SEID on the node is replaced only when a security template ID is set, so an
                ' empty SecurityTid keeps the old value.
                If SecurityTid <> "" Then trvFolder("SEID") = SecurityTid

            End If

            ' Only the first tab whose Tag equals the item ID gets the new icon.
            For Each objtab In objMain.tcmain.TabPages
                If strFileFolderID = objtab.Tag Then
                    ' blnRedrawTh is True only while the tab image is being changed and is reset
                    ' right after.
                    blnRedrawTh = True
                    objtab.ImageIndex = IconArrayMain.IndexOf("AUM" & PictIcon.Tag)

                    blnRedrawTh = False
                    Exit For
                End If
            Next

            ' The grid is updated only when the selected tab shows the parent folder, a search
            ' result ("<Search>") or "DV".
            If objMain.tcmain.SelectedTabPage.Tag = strParentFolderPath Or objMain.tcmain.SelectedTabPage.Tag = "<Search>" Or objMain.tcmain.SelectedTabPage.Tag = "DV" Then
                For intRow = 0 To objMain.gvActiveView.RowCount - 1
                    ' Rows are matched by the old name, and only the first match is updated. Any
                    ' later rows with the same name keep their old values.
                    If objMain.gvActiveView.GetRowCellValue(intRow, "Name") = (drObj.Item("Name").ToString.Trim) Then
                        objMain.gvActiveView.SetRowCellValue(intRow, "Name", txtName.Text.Trim)
                        objMain.gvActiveView.SetRowCellValue(intRow, "Description", txtDescr.Text.Trim)
                        ' The icon cell is changed only for rows whose Path ends in an
                        ' "FD"-prefixed name. Other rows keep their icon.
                        If Path.GetFileName(objMain.gvActiveView.GetRowCellValue(intRow, "Path")).StartsWith("FD") Then
                            objMain.gvActiveView.SetRowCellValue(intRow, "Icon", IconArrayMain.IndexOf("AUM" & PictIcon.Tag))
                        End If
                        objMain.gvActiveView.SetRowCellValue(intRow, "VersionNotes", txtVer.Text.Trim)
                        ' Unlike the tree, the grid's SEID is written even when SecurityTid is
                        ' empty.
                        objMain.gvActiveView.SetRowCellValue(intRow, "SEID", SecurityTid)
                        objMain.gvActiveView.SetRowCellValue(intRow, "Owner", strOwnerName)
                        objMain.gvActiveView.SetRowCellValue(intRow, "OWNERID", strOwnID)

                        ' The loop ends after the first updated row.
                        Exit For
                    End If
                Next
            End If


            ' The info panel is refreshed only while it is visible.
            If objMain.PnlBottom.Visible = True Then
                ' Drops the dsInfo table behind the info tab that is now selected, using the tab
                ' name in upper case.
                Select Case objMain.TabInfo.SelectedTabPage.Name.ToUpper
                    Case "TPGENERAL"
                        If objMain.dsInfo.Tables.Contains("General") Then
                            objMain.dsInfo.Tables.Remove("General")
                        End If
                    Case "TPVERSION"
                        If objMain.dsInfo.Tables.Contains("Version") Then
                            objMain.dsInfo.Tables.Remove("Version")
                        End If
                    Case "TPRELATION"
                        If objMain.dsInfo.Tables.Contains("Relation") Then
                            objMain.dsInfo.Tables.Remove("Relation")
                        End If
                    Case "TPSHORTCUTS"
                        If objMain.dsInfo.Tables.Contains("Shortcuts") Then
                            objMain.dsInfo.Tables.Remove("Shortcuts")
                        End If
                    Case "TPSECURITY"
                        If objMain.dsInfo.Tables.Contains("Security") Then
                            objMain.dsInfo.Tables.Remove("Security")
                        End If
                End Select
                ' A security change also drops the Security table, even when another info tab is
                ' showing.
                If blnSecurity = True Then
                    If objMain.dsInfo.Tables.Contains("Security") Then
                        objMain.dsInfo.Tables.Remove("Security")
                    End If
                End If
                ' A general change drops both the General and Version tables.
                If blnGeneral = True Then
                    If objMain.dsInfo.Tables.Contains("General") Then
                        objMain.dsInfo.Tables.Remove("General")
                    End If
                    If objMain.dsInfo.Tables.Contains("Version") Then
                        objMain.dsInfo.Tables.Remove("Version")
                    End If
                End If
                ' After a grid click the tab is rebuilt with an empty ID. Otherwise it is rebuilt
                ' for this item only when the selected main tab is its parent folder.
                If blnClickOnGrid = True Then
                    objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")
                Else
                    If objMain.tcmain.SelectedTabPage.Tag.ToString = strParentFolderPath Then
                        objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, strFileFolderID)
                    End If
                End If
            End If

            ' Runs on every call, whatever branches above were taken.
            objMain.ShowRightPanelProfile()


            ' The tab is refilled when columns or sections changed, and only if the selected tab's
            ' Tag ends with the item ID.
            If blnColoumnChoser = True Or blnSectionChange = True Then
                If objMain.tcmain.SelectedTabPage.Tag.ToString.EndsWith(strFileFolderID) Then
                    objMain.FillTabPage()
                End If
            End If

            'For Assgin Secutity
            If objMain.tcmain.SelectedTabPage.Tag.ToString = strParentFolderPath Then

                ' After an assigned security change, the parent folder's own name is passed to
                ' EditHashTable and the parent tab is refilled.
                If blnAssgineSecChange Then
                    EditHashTable(Path.GetFileName(strParentFolderPath), True)
                    objMain.FillTabPage()
                End If
            End If


        Catch excep As Exception
            ' Any exception skips the remaining refresh steps, and it is logged and, when
            ' show_error is set, shown.
            WriteLog(excep.ToString)
            If show_error = True Then
                MessageBox.Show(excep.ToString)
            End If
        End Try
    End Sub

#End Region


#Region "All Events"
    ''' <summary>
    ''' Maps a stored cell value to a check state. "True", "Yes" and "1" give Checked, and "False",
    ''' "No" and "0" give Unchecked. Any other text, such as "2", gives Indeterminate. e.Handled =
    ''' True makes the editor use this state.
    ''' </summary>
    Private Sub rpiAddChkbox_QueryCheckStateByValue(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.QueryCheckStateByValueEventArgs) _
    Handles rpiAddChkbox.QueryCheckStateByValue
        ' Initializes a checkstate
        Select Case e.Value.ToString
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
    ''' Converts the new check state of the Add column back into a value of the same type as the
    ''' current edit value: Boolean, String or Int32. Any other type gives Nothing. It also enforces
    ''' two rules: at least one row stays marked for Add, and one row is marked as default.
    ''' </summary>
    Private Sub rpiAddChkbox_QueryValueByCheckState(ByVal sender As Object, ByVal e As QueryValueByCheckStateEventArgs) _
    Handles rpiAddChkbox.QueryValueByCheckState
        Dim check As Boolean
        Dim objSender As DevExpress.XtraEditors.CheckEdit
        objSender = CType(sender, DevExpress.XtraEditors.CheckEdit)
        Dim obj As Object = objSender.EditValue
        Dim intCount As Int16
        Dim intRow As Int16
        Dim intCount_ As Int16


        Select Case e.CheckState
            Case CheckState.Checked
                If TypeOf (obj) Is Boolean Then
                    e.Value = True
                ElseIf TypeOf (obj) Is [String] Then
                    e.Value = "1"
                    ' For string values, colAdd on the focused row is also written directly, so
                    ' the loops below already see the new value.
                    gvProfile.SetFocusedRowCellValue("colAdd", "1")

                ElseIf TypeOf (obj) Is Int32 Then
                    e.Value = 1
                Else
                    e.Value = Nothing
                End If
                ' Counts rows whose colDefault is "1" and stops once more than one is found. Only
                ' whether the count is zero matters.
                For intRow = 0 To gvProfile.RowCount - 1
                    If gvProfile.GetRowCellValue(intRow, "colDefault") = "1" Then
                        intCount = intCount + 1
                        If intCount > 1 Then
                            Exit For
                        End If
                    End If
                Next
                ' When no default exists yet, the row just checked becomes the default, so the
                ' first row checked for Add starts as the default.
                If intCount = 0 Then
                    gvProfile.SetFocusedRowCellValue("colDefault", "1")

                End If

                CmdApply.Enabled = True
                blnProfile = True

            Case CheckState.Unchecked
                ' The same typed conversion as above, with the unchecked form of each type.
                If TypeOf (obj) Is Boolean Then
                    e.Value = False
                ElseIf TypeOf (obj) Is [String] Then
                    e.Value = "0"
                    gvProfile.SetFocusedRowCellValue("colAdd", "0")

                ElseIf TypeOf (obj) Is Int32 Then
                    e.Value = 0
                Else
                    e.Value = Nothing
                End If
                e.Handled = True
                check = False
                ' Counts rows still marked "1" in colAdd after this row was cleared.
                For intRow = 0 To gvProfile.RowCount - 1
                    If gvProfile.GetRowCellValue(intRow, "colAdd") = "1" Then
                        intCount_ = intCount_ + 1
                        If intCount_ > 1 Then
                            Exit For
                        End If
                    End If
                Next
                ' If no Add row would remain, the returned value is switched back to its checked
                ' form, so the last Add row cannot be unchecked.
                If intCount_ = 0 Then
                    If TypeOf (obj) Is Boolean Then
                        e.Value = True
                    ElseIf TypeOf (obj) Is [String] Then
                        e.Value = "1"
                    ElseIf TypeOf (obj) Is Int32 Then
                        e.Value = 1
                    Else
                        e.Value = Nothing
                    End If
                    check = True
                End If
                ' When other Add rows remain, every default is cleared and the first row still
                ' marked for Add becomes the default. For example, unchecking default row A while
                ' row B is still added makes B the default.
                If Not check Then
                    For intRow = 0 To gvProfile.RowCount - 1
                        gvProfile.SetRowCellValue(intRow, "colDefault", "0")
                    Next
                    For intRow = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(intRow, "colAdd") = "1" Then
                            gvProfile.SetRowCellValue(intRow, "colDefault", "1")
                            Exit For
                        End If
                    Next
                End If
                CmdApply.Enabled = True
                blnProfile = True

            ' Indeterminate maps to False, "?" or -1 by type, and neither Apply nor blnProfile is
            ' touched.
            Case Else
                If TypeOf (obj) Is Boolean Then
                    e.Value = False
                ElseIf TypeOf (obj) Is [String] Then
                    e.Value = "?"
                ElseIf TypeOf (obj) Is Int32 Then
                    e.Value = -1
                Else
                    e.Value = Nothing
                End If
        End Select
        ' Marks the conversion as done so the editor keeps the value set above instead of its own.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Copies the focused row's column 0 value into its column 4. When that value is "1", column 4
    ''' is set to "0" on every other row, so only one row keeps "1".
    ''' </summary>
    Private Sub rpiChkbox_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles rpiChkbox.CheckStateChanged
        Try
            blndefa = False
            Dim intFocusedRowHandle As Short
            Dim intRow As Short
            intFocusedRowHandle = gvProfile.FocusedRowHandle

            intRow = 0
            ' The check compares against the string "1". Any other value, including an empty cell,
            ' takes the Else branch.
            If gvProfile.GetRowCellValue(intFocusedRowHandle, gvProfile.Columns(0)) = "1" Then
                gvProfile.SetRowCellValue(intFocusedRowHandle, gvProfile.Columns(4), "1")
                ' AcceptChanges runs after each write, so the edited rows of dtfolprof are left as
                ' unchanged rather than modified.
                dtfolprof.AcceptChanges()
                blndefa = True
            Else
                gvProfile.SetRowCellValue(intFocusedRowHandle, gvProfile.Columns(4), "0")
                dtfolprof.AcceptChanges()
                blndefa = False
            End If


            ' Only setting "1" clears the other rows and enables Apply. Clearing the flag writes
            ' "0" to the focused row alone.
            If blndefa = True Then
                For intRow = 0 To gvProfile.RowCount - 1
                    If intRow <> intFocusedRowHandle Then
                        gvProfile.SetRowCellValue(intRow, gvProfile.Columns(4), "0")
                        dtfolprof.AcceptChanges()
                    End If
                Next
                ' Enables Apply and sets blnProfile so the profile change is saved later.
                CmdApply.Enabled = True
                blnProfile = True
            End If


        Catch excep As Exception
            WriteLog(excep.ToString)
            If show_error = True Then
                MessageBox.Show(excep.ToString)
            End If
        End Try
    End Sub
#End Region

End Class
End Namespace
