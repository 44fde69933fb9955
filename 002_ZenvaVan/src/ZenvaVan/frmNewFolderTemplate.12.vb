' Pushes folder-template settings from one folder down to all folders below it, and keeps the
' profile grid and the folder tree consistent while they are edited. ApplyAuditSubFolder and
' ApplySubFolder walk the FolderTemplate table recursively through FolParentID. At each level they
' set the form field strFolderID before calling the matching save routine. The profile check-box
' handlers keep the Add and Default columns in step, so that a Default of "1" sits only on a row
' whose Add is "1". The tree handlers enforce case-insensitive unique folder names among siblings
' and adjust the tree layout and focus.
Imports DevExpress.XtraEditors
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Marks this folder's row with the audit choice (radio index 0 gives True, any other index
    ''' gives False) and sets ApplyChange. It then saves and recurses into each child. For a chain
    ''' A→B→C, A is saved, B gets the flag and recurses, then C does the same.
    ''' </summary>
    Private Sub ApplyAuditSubFolder(ByVal strObjID As String, ByVal IsFile As Boolean)
        Try
            Dim drFoldFolder() As DataRow
            Dim drFold() As DataRow
            Dim intC1 As Integer
            ' strFolderID is form-level and is overwritten at every recursion level, so after the
            ' walk it holds the last folder visited, not the starting one.
            strFolderID = strObjID
            ' Only the first matching row is updated; if no row matches, SaveAuditData still runs
            ' for this ID.
            drFold = dsFolderTemplate.Tables("FolderTemplate").Select("FolTemplateID ='" & strFolderID & "'")
            If drFold.Count > 0 Then
                drFold(0).Item("ApplyParentAudit") = IIf(Me.rdoAuditOption.SelectedIndex = 0, True, False)
                drFold(0).Item("ApplyChange") = True
            End If
            SaveAuditData()

            ' Children are the rows whose FolParentID equals this ID; a folder with no children
            ' ends this branch of the recursion.
            drFoldFolder = dsFolderTemplate.Tables("FolderTemplate").Select("FolParentID ='" & strObjID & "'")
            If drFoldFolder.Count > 0 Then
                For intC1 = 0 To drFoldFolder.Count - 1
                    ' The child's flag is set before its own call, which sets it again along with
                    ' ApplyChange.
                    drFoldFolder(intC1).Item("ApplyParentAudit") = IIf(Me.rdoAuditOption.SelectedIndex = 0, True, False)
                    ApplyAuditSubFolder(drFoldFolder(intC1).Item("FolTemplateID"), False)
                Next
            End If
        Catch ex As Exception
            ' Each recursion level has its own Try, so a failure inside one child is logged here
            ' and the parent's loop still goes on to the next sibling.
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Same depth-first walk as ApplyAuditSubFolder, but it saves the settings named by ModName
    ''' (the clicked button's Tag) for every descendant.
    ''' </summary>
    Private Sub ApplySubFolder(ByVal strObjID As String, ByVal ModName As String)
        Try
            Dim drFoldFolder() As DataRow
            Dim drFold() As DataRow
            Dim intC1 As Integer

            strFolderID = strObjID

            drFold = dsFolderTemplate.Tables("FolderTemplate").Select("FolTemplateID ='" & strFolderID & "'")
            If drFold.Count > 0 Then
                drFold(0).Item("ApplyChange") = True
            End If

            ' A False result skips only this folder's descendants; the caller's loop still
            ' continues with the remaining siblings.
            If SaveFocusNodeData(ModName) = False Then
                Exit Sub
            End If

            drFoldFolder = dsFolderTemplate.Tables("FolderTemplate").Select("FolParentID ='" & strObjID & "'")
            If drFoldFolder.Count > 0 Then
                For intC1 = 0 To drFoldFolder.Count - 1
                    ApplySubFolder(drFoldFolder(intC1).Item("FolTemplateID"), ModName)
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves four buttons. The clicked button's Tag both fills the "TAG" placeholder
    ''' in message A267 and names the settings group passed to ApplySubFolder.
    ''' </summary>
    Private Sub cmdApplySubFolderProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApplySubFolderProfile.Click, cmdApplySubFolderSec.Click, cmdApplySubFolderIndex.Click, cmdApplySubFolderColumns.Click
        Try
            If trvFolder.FocusedNode Is Nothing Then Exit Sub
            If XtraMessageBox.Show(Message("A267").Replace("TAG", CType(sender, DevExpress.XtraEditors.SimpleButton).Tag), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Dim drFold() As DataRow
                drFold = dsFolderTemplate.Tables("FolderTemplate").Select("FolTemplateID ='" & trvFolder.FocusedNode("FolTemplateID").ToString & "'")
                If drFold.Count > 0 Then
                    ' Only the starting folder is flagged SubFolder; descendants receive
                    ' ApplyChange through ApplySubFolder instead.
                    drFold(0).Item("SubFolder") = True
                    ApplySubFolder(drFold(0).Item("FolTemplateID").ToString, CType(sender, DevExpress.XtraEditors.SimpleButton).Tag)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub tabctrlNew_SelectedPageChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tabctrlNew.SelectedPageChanged
        ' Only the tab tagged 4 reacts. Its audit panel is re-enabled or disabled from the user's
        ' SETAUDITSETTINGS right each time the tab is selected.
        Select Case CType(tabctrlNew.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Tag
            Case 4 'Audit Setting Tab
                pnlAuditSetting.Enabled = Applicationright(APPRIGHT.SETAUDITSETTINGS)

        End Select
    End Sub

    Private Sub trvFolder_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvFolder.MouseDown
        Try
            ' With no focused node yet, a right-click does not move focus either.
            If trvFolder.FocusedNode Is Nothing Then Exit Sub
            Dim objInfo As DevExpress.XtraTreeList.TreeListHitInfo = trvFolder.CalcHitInfo(New System.Drawing.Point(e.X, e.Y))
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                ' Focus moves only for hits on the cell or the node images; right-clicks on
                ' indents, buttons or empty space leave the focused node unchanged.
                If objInfo.HitInfoType.ToString = "Cell" Or objInfo.HitInfoType.ToString = "StateImage" Or objInfo.HitInfoType.ToString = "SelectImage" Then
                    trvFolder.FocusedNode = objInfo.Node
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' When the focused row has Add "1", it becomes the only default row. Otherwise only its own
    ''' Default is cleared and the other rows are left as they are. Each set is followed by
    ''' AcceptChanges, so dtProfile keeps no pending row states.
    ''' </summary>
    Private Sub rpiDefault_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rpiDefault.CheckStateChanged
        Dim blnIsDefault As Boolean
        Dim shtI As Short
        Dim shtIndex As Short
        Try
            blnIsDefault = False
            shtIndex = gvProfile.FocusedRowHandle
            shtI = 0
            If gvProfile.GetRowCellValue(shtIndex, "Add") = "1" Then

                gvProfile.SetRowCellValue(shtIndex, "Default", "1")
                dtProfile.AcceptChanges()
                blnIsDefault = True
            Else
                gvProfile.SetRowCellValue(shtIndex, "Default", "0")
                dtProfile.AcceptChanges()
                blnIsDefault = False
            End If
            ' This loop changes rows only when the focused row became default. For example, with
            ' three rows and row 1 focused, rows 0 and 2 get Default "0".
            For shtI = 0 To gvProfile.RowCount - 1
                If blnIsDefault = True Then
                    If shtI <> shtIndex Then
                        gvProfile.SetRowCellValue(shtI, "Default", "0")
                        dtProfile.AcceptChanges()
                    End If
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub rpiChkReq_QueryCheckStateByValue(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.QueryCheckStateByValueEventArgs) Handles rpiChkReq.QueryCheckStateByValue
        Try
            ' A Nothing value throws here, so the exception is logged and e.Handled stays False.
            Dim ValueStr As String = CType(e.Value, Object).ToString
            'e.Value could be string, boolean, int, etc.
            'It depends on the column bound to CheckEdit.ValueChecked property
            Select Case ValueStr
                ' For example, "Yes" maps to Checked, "No" maps to Unchecked, and an empty string
                ' maps to Indeterminate.
                Case "True", "Yes", "1"
                    e.CheckState = CheckState.Checked
                Case "False", "No", "0"
                    e.CheckState = CheckState.Unchecked
                Case Else
                    e.CheckState = CheckState.Indeterminate
            End Select
            e.Handled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a check state back into a value of the same type as the editor's current value. For
    ''' string values it also mirrors the state into the focused row's Add column, then repairs the
    ''' Default column.
    ''' </summary>
    Private Sub rpiChkReq_QueryValueByCheckState(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.QueryValueByCheckStateEventArgs) Handles rpiChkReq.QueryValueByCheckState
        Try
            Dim Checked As DevExpress.XtraEditors.CheckEdit = sender
            Dim currentValue As Object = Checked.EditValue
            Dim shtC1 As Short, shtC2 As Short, shtC4 As Short, shtC5 As Short
            Select Case e.CheckState
                Case CheckState.Checked
                    If TypeOf currentValue Is Boolean Then
                        e.Value = True
                    ElseIf TypeOf currentValue Is String Then
                        e.Value = "1"
                        gvProfile.SetFocusedRowCellValue("Add", "1")
                    ElseIf TypeOf currentValue Is Integer Then
                        e.Value = 1
                    Else
                        e.Value = Nothing
                    End If

                    ' The count stops past 1 because only "no default at all" matters. If no row
                    ' is default, the newly checked row becomes the default.
                    For shtC1 = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(shtC1, "Default") = "1" Then shtC2 += 1
                        If shtC2 > 1 Then Exit For
                    Next
                    If shtC2 = 0 Then
                        gvProfile.SetFocusedRowCellValue("Default", "1")
                    End If

                    ' A change made in Edit mode marks the focused folder for saving, unless the
                    ' template is being filled.
                    If strFormMode = "Edit" And blnFillTemplate = False Then
                        If Not trvFolder.FocusedNode Is Nothing Then
                            trvFolder.FocusedNode("ApplyChange") = True
                        End If
                    End If

                Case CheckState.Unchecked
                    Dim blnHasAdd As Boolean
                    If TypeOf currentValue Is Boolean Then
                        e.Value = False
                    ElseIf TypeOf currentValue Is String Then
                        e.Value = "0"
                        gvProfile.SetFocusedRowCellValue("Add", "0")
                    ElseIf TypeOf currentValue Is Integer Then
                        e.Value = 0
                    Else
                        e.Value = Nothing
                    End If
                    e.Handled = True
                    blnHasAdd = False
                    ' The focused row's Add was already set to "0" above, so this counts the other
                    ' rows that are still added.
                    For shtC4 = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(shtC4, "Add") = "1" Then shtC5 += 1
                        If shtC5 > 1 Then Exit For
                    Next
                    ' When no row is left added, the returned value is switched back to its
                    ' checked form and blnHasAdd is set to True, which skips the default rebuild
                    ' below.
                    If shtC5 = 0 Then
                        If TypeOf currentValue Is Boolean Then
                            e.Value = True
                        ElseIf TypeOf currentValue Is String Then
                            e.Value = "1"
                        ElseIf TypeOf currentValue Is Integer Then
                            e.Value = 1
                        Else
                            e.Value = Nothing
                        End If
                        blnHasAdd = True
                    End If

                    ' Otherwise all defaults are cleared and the first added row becomes the
                    ' default. For example, with Add values 0,1,1 the default moves to row 1, even
                    ' if row 2 was the default before.
                    If blnHasAdd = False Then
                        For shtC2 = 0 To gvProfile.RowCount - 1
                            gvProfile.SetRowCellValue(shtC2, "Default", "0")
                        Next

                        For shtC2 = 0 To gvProfile.RowCount - 1
                            If gvProfile.GetRowCellValue(shtC2, "Add") = "1" Then
                                gvProfile.SetRowCellValue(shtC2, "Default", "1")
                                Exit For
                            End If
                        Next
                    End If

                    If strFormMode = "Edit" And blnFillTemplate = False Then
                        If Not trvFolder.FocusedNode Is Nothing Then
                            trvFolder.FocusedNode("ApplyChange") = True
                        End If
                    End If

                Case Else
                    If TypeOf currentValue Is Boolean Then
                        e.Value = False
                    ElseIf TypeOf currentValue Is String Then
                        ' An indeterminate state is returned as "?" for strings, -1 for integers,
                        ' and False for booleans.
                        e.Value = "?"
                    ElseIf TypeOf currentValue Is Integer Then
                        e.Value = -1
                    Else
                        e.Value = Nothing
                    End If
            End Select
            e.Handled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


    Private Sub trvFolder_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles trvFolder.Validating
        Try
            ' Root folders are not checked for duplicates. A Nothing FocusedNode throws here, and
            ' the exception is only logged.
            If Not trvFolder.FocusedNode.ParentNode Is Nothing Then
                Dim rownr As Integer
                Dim NewFolder As Integer = 0
                With trvFolder.FocusedNode.ParentNode
                    For rownr = 0 To .Nodes.Count - 1
                        ' The focused node is among its parent's children, so it counts itself
                        ' once. For siblings "Docs" and "docs" the count reaches 2.
                        If .Nodes(rownr)("FolderName").ToString.ToLower = trvFolder.FocusedNode("FolderName").ToString.ToLower Then
                            NewFolder += 1
                            If NewFolder > 1 Then Exit For
                        End If
                    Next
                End With
                If NewFolder > 1 Then
                    XtraMessageBox.Show(Message("A253"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    trvFolder.FocusedNode.SetValue("FolderName", "")
                    popupRename_ItemClick(Nothing, Nothing)
                    ' After clearing the name and reopening rename, cancelling keeps focus in the
                    ' tree until a unique name is entered.
                    e.Cancel = True
                Else
                    ' A unique name ends inline editing by making the tree read-only again.
                    trvFolder.OptionsBehavior.Editable = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub trvFolder_AfterExpand(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles trvFolder.AfterExpand
        Try
            Me.trvFolder.BestFitVisibleOnly = True
            Me.trvFolder.Columns.Item(0).BestFit()
            ' The tree scrolls horizontally by 16 pixels per level of the expanded node. For
            ' example, expanding a level-2 node sets LeftCoord to 32.
            trvFolder.LeftCoord = 16 * e.Node.Level
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub trvFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvFolder.Click
    End Sub
End Class
End Namespace
