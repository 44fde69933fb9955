' Manages a folder-template tree and the panels beside it on a DevExpress form. Right-clicking a
' node opens a menu whose items depend on the node. Deleting copies the node's row and all its
' descendant rows from the FolderTemplate table into a DeletedRecord table, then removes them.
' Renaming turns on in-place editing, and the name is checked when focus moves to another node or
' leaves the tree. Three template boxes can be cleared back to their radio-button groups, and in
' Edit mode property or checkbox changes set the focused node's ApplyChange column. Every handler
' catches its exceptions, writes them to the log and shows them only when show_error is set.
Imports System.IO
Imports System.Management
Imports DevExpress.XtraEditors
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' The menu opens only for a right-click whose hit lands on a node's cell, state image or
    ''' select image, so clicks on blank space do nothing.
    ''' </summary>
    Private Sub trvFolder_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvFolder.MouseUp
        Try
            If trvFolder.FocusedNode Is Nothing Then Exit Sub

            Dim info As DevExpress.XtraTreeList.TreeListHitInfo = trvFolder.CalcHitInfo(New Point(e.X, e.Y))
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' The hit type is compared by its enum name as text, so the match depends on those
                ' exact names.
                If info.HitInfoType.ToString = "Cell" Or info.HitInfoType.ToString = "StateImage" Or info.HitInfoType.ToString = "SelectImage" Then
                    ' A node with a non-empty FilePath, or whose FolTemplateID starts with "TF",
                    ' can be deleted or renamed but gets no add items. Because this uses Or rather
                    ' than OrElse, both sides are always evaluated.
                    If trvFolder.FocusedNode.Item("FilePath") <> "" Or trvFolder.FocusedNode.Item("FolTemplateID").ToString.StartsWith("TF") Then
                        popupAddFolder.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        popupAddFile.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        popupDelete.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        popupRename.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    Else
                        popupAddFolder.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        popupAddFile.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        ' The node with Id 0 can take children and be renamed, but Delete stays
                        ' hidden for it.
                        If trvFolder.FocusedNode.Id = 0 Then
                            popupDelete.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        Else
                            popupDelete.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        End If
                        popupRename.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    End If
                    ' The popup is placed at the click point, converted from tree coordinates to
                    ' screen coordinates.
                    popupFolderTemplate.ShowPopup(trvFolder.PointToScreen(New Point(e.X, e.Y)))
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub popupDelete_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupDelete.ItemClick
        Dim oParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            If Not trvFolder.FocusedNode Is Nothing Then
                ' The prompt is Message("A14") followed by " File or Folder?". Answering No leaves
                ' the tables and focus untouched.
                If XtraMessageBox.Show(Message("A14") & " File or Folder?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' The node to focus after the delete is chosen now, before DeleteFolder clears
                    ' the focus. It is the previous sibling, or the parent when the node is first
                    ' among its siblings, or the next sibling when a top-level node has neither.
                    If trvFolder.FocusedNode.PrevNode Is Nothing Then
                        oParentNode = trvFolder.FocusedNode.ParentNode
                        If oParentNode Is Nothing Then oParentNode = trvFolder.FocusedNode.NextNode
                    Else
                        oParentNode = trvFolder.FocusedNode.PrevNode
                    End If
                    ' DeleteFolder removes the focused node's row and all its descendants and
                    ' leaves the tree with no focused node.
                    DeleteFolder(trvFolder.FocusedNode.Item("FolTemplateID"))
                    ' This focuses the node chosen above. When none was found, focus stays cleared
                    ' and strFolderID keeps its old value.
                    trvFolder.FocusedNode = oParentNode
                    If Not oParentNode Is Nothing Then strFolderID = oParentNode.Item("FolTemplateID").ToString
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
    ''' Deletes depth-first, handling each row's children before the row itself. For example,
    ''' deleting A, whose child B has child C, records and deletes C, then B, then A. DeletedRecord
    ''' gets its rows in that order.
    ''' </summary>
    Private Sub DeleteFolder(ByVal strObjID As String)
        Try

            ' Child rows are the rows whose FolParentID equals this ID.
            Dim rowSubFolder() As DataRow = dsFolderTemplate.Tables("FolderTemplate").Select("FolParentID ='" & strObjID & "'")
            If rowSubFolder.Count > 0 Then
                ' The loop works on the array returned by Select, so deleting rows during the loop
                ' does not shift its indexes. Children are handled from the last one back to the
                ' first.
                For i As Integer = rowSubFolder.Count - 1 To 0 Step -1
                    DeleteFolder(rowSubFolder(i).Item("FolTemplateID"))
                Next
            End If

            ' When no row has this ID, rowDeleted(0) throws, and the catch below logs the error
            ' without recording anything.
            Dim rowDeleted() As DataRow = dsFolderTemplate.Tables("FolderTemplate").Select("FolTemplateID ='" & strObjID & "'")
            ' Columns 0 to 5 are copied by position, so the first six columns of DeletedRecord
            ' must match those of FolderTemplate in order and type.
            Dim rowNewDelete As DataRow = dsFolderTemplate.Tables("DeletedRecord").NewRow
            rowNewDelete.Item(0) = rowDeleted(0).Item(0)
            rowNewDelete.Item(1) = rowDeleted(0).Item(1)
            rowNewDelete.Item(2) = rowDeleted(0).Item(2)
            rowNewDelete.Item(3) = rowDeleted(0).Item(3)
            rowNewDelete.Item(4) = rowDeleted(0).Item(4)
            rowNewDelete.Item(5) = rowDeleted(0).Item(5)
            dsFolderTemplate.Tables("DeletedRecord").Rows.Add(rowNewDelete)

            ' Focus is cleared before the row is removed, so the tree holds no focused node during
            ' the delete. popupDelete_ItemClick sets focus again afterwards.
            trvFolder.FocusedNode = Nothing

            rowDeleted(0).Delete()

            ' AcceptChanges removes the deleted row from the table for good and marks the new
            ' DeletedRecord row Unchanged. It also commits any other pending edits in both tables,
            ' so RowState cannot be used later to find them.
            dsFolderTemplate.Tables("FolderTemplate").AcceptChanges()
            dsFolderTemplate.Tables("DeletedRecord").AcceptChanges()
            ' Pending UI messages are processed before the repaint. Because of the recursion, this
            ' happens once for each deleted row.
            Application.DoEvents()
            trvFolder.Refresh()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Enables editing, then queues an Enter key press to the focused control, which opens the
    ''' in-place editor on the focused node. Validation of the new name happens in
    ''' trvFolder_BeforeFocusNode and trvFolder_Leave.
    ''' </summary>
    Private Sub popupRename_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupRename.ItemClick
        Try
            trvFolder.OptionsBehavior.Editable = True
            trvFolder.SetFocusedNode(trvFolder.FocusedNode)
            trvFolder.OptionsSelection.InvertSelection = True
            ' Extn stores the extension of the current name, for example ".docx" for
            ' "Report.docx". When the Icon value is 0 it stores an empty string.
            If trvFolder.FocusedNode.Item("Icon") = 0 Then
                Extn = ""
            Else
                Extn = Path.GetExtension(trvFolder.FocusedNode.Item("FolderName").ToString.Trim)
            End If
            SendKeys.Send("{ENTER}")

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Validates the node being left, and only while editing is enabled. Setting e.CanFocus = False
    ''' keeps focus on that node until its name passes.
    ''' </summary>
    Private Sub trvFolder_BeforeFocusNode(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.BeforeFocusNodeEventArgs) Handles trvFolder.BeforeFocusNode
        Try
            If e.OldNode Is Nothing Then Exit Sub
            If trvFolder.OptionsBehavior.Editable = False Then Exit Sub

            ' A name that is empty or only spaces is rejected.
            If e.OldNode.Item("FolderName").ToString.Trim = "" Then
                XtraMessageBox.Show(Message("A246"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.CanFocus = False
                Exit Sub
            End If

            ' When Checkstring returns True for the listed characters, the name is rejected. When
            ' it returns False, the name is still rejected if it starts with a dot.
            If Checkstring(e.OldNode.Item("FolderName"), "/\:*?" & Chr(34) & "<>|") = False Then
                If e.OldNode.Item("FolderName").StartsWith(".") = True Then
                    XtraMessageBox.Show(Message("A62") & vbNewLine & "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    e.CanFocus = False
                    Exit Sub
                End If
            Else
                XtraMessageBox.Show(Message("A62") & vbNewLine & "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.CanFocus = False
                Exit Sub
            End If

            ' Sibling names are compared case-insensitively, and the loop includes the node
            ' itself, so a count of 2 means another sibling has the same name. For example, "Docs"
            ' next to "docs" is rejected. Top-level nodes have no parent, so their count stays 0
            ' and they always pass this check.
            Dim oParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode = e.OldNode.ParentNode
            Dim icount As Integer = 0
            If Not oParentNode Is Nothing Then
                For i As Integer = 0 To oParentNode.Nodes.Count - 1
                    If oParentNode.Nodes(i).Item("FolderName").ToString.ToLower = e.OldNode.Item("FolderName").ToString.ToLower Then
                        icount += 1
                        If icount > 1 Then Exit For
                    End If
                Next
            End If
            If icount > 1 Then
                XtraMessageBox.Show(Message("A253"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' The duplicate name is cleared and editing stays on, so the next focus change
                ' fails the empty-name check until a new name is typed.
                e.OldNode.SetValue("FolderName", "")
                e.CanFocus = False
                trvFolder.OptionsBehavior.Editable = True
            Else
                ' A name that passes every check turns editing off, which ends validation until
                ' the next rename.
                trvFolder.OptionsBehavior.Editable = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the tree loses focus, whether or not editing is on. Leaving cannot be blocked
    ''' here, so a bad name makes the tree take focus back and select the node. This check does not
    ''' trim the name before testing for empty, and it does not check for duplicates.
    ''' </summary>
    Private Sub trvFolder_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvFolder.Leave
        Try
            If trvFolder.FocusedNode.Item("FolderName").ToString = "" Then
                trvFolder.Focus()
                trvFolder.FocusedNode.Selected = True
                XtraMessageBox.Show(Message("A246"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The dot test here trims first, so a name like " .x" is rejected here, while the
            ' BeforeFocusNode check does not trim before its dot test.
            If Checkstring(trvFolder.FocusedNode.Item("FolderName").ToString, "/\:*?" & Chr(34) & "<>|") = True OrElse trvFolder.FocusedNode.Item("FolderName").ToString.Trim.StartsWith(".") = True Then
                trvFolder.Focus()
                trvFolder.FocusedNode.Selected = True
                XtraMessageBox.Show(Message("A62") & vbNewLine & "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                trvFolder.OptionsBehavior.Editable = False
                ' After a valid name, editing is turned off and the first column is resized to fit
                ' only the visible nodes.
                trvFolder.BestFitVisibleOnly = True
                trvFolder.Columns(0).BestFit()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Clears the chosen template: the Tag and text are reset, the label and box are hidden, and
    ''' rdoProfileOption is shown at its first option. The ST and AT handlers below do the same for
    ''' their own controls.
    ''' </summary>
    Private Sub ButtonEdit1_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles pbxDeletePT.ButtonClick
        Try
            pbxDeletePT.Tag = Nothing
            pbxDeletePT.Text = ""
            lblPTTitle.Visible = False
            pbxDeletePT.Visible = False
            pbxDeletePT.Visible = False
            rdoProfileOption.Visible = True
            rdoProfileOption.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same reset as for pbxDeletePT, but for the ST box and rdoSecurityOption.
    ''' </summary>
    Private Sub pbxDeleteST_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles pbxDeleteST.ButtonClick
        Try
            pbxDeleteST.Tag = Nothing
            pbxDeleteST.Text = ""
            lblSTTitle.Visible = False
            pbxDeleteST.Visible = False
            pbxDeleteST.Visible = False
            rdoSecurityOption.Visible = True
            rdoSecurityOption.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same reset as for pbxDeletePT, but for the AT box and rdoAuditOption.
    ''' </summary>
    Private Sub pbxDeleteAT_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles pbxDeleteAT.ButtonClick
        Try
            pbxDeleteAT.Tag = Nothing
            pbxDeleteAT.Text = ""
            lblATTitle.Visible = False
            pbxDeleteAT.Visible = False
            pbxDeleteAT.Visible = False
            rdoAuditOption.Visible = True
            rdoAuditOption.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Paints only the colUser column itself: a 16x16 icon at the left, then the text shifted 16
    ''' pixels right, on one line and trimmed with an ellipsis. For a 100-pixel cell, the text gets
    ''' 84 pixels. Other columns use the default painting.
    ''' </summary>
    Private Sub gvRight_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvRight.CustomDrawCell
        Try
            Dim rectbounds As New RectangleF(e.Bounds.X + 16, e.Bounds.Y, e.Bounds.Width - 16, e.Bounds.Height)
            Using sf As New StringFormat
            sf.FormatFlags = StringFormatFlags.NoWrap
            sf.Trimming = StringTrimming.EllipsisCharacter

            If e.Column.Name = "colUser" Then
                ' A GUID starting with "UR" draws image 0 from imgUser, and any other GUID draws
                ' image 1.
                If gvRight.GetRowCellValue(e.RowHandle, "GUID").ToString.StartsWith("UR") Then
                    e.Graphics.DrawImage(imgUser.Images(0), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                    e.Graphics.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, rectbounds, sf)
                Else
                    e.Graphics.DrawImage(imgUser.Images(1), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                    e.Graphics.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, rectbounds, sf)
                End If
                ' Marking the event handled stops the grid from painting the default text over the
                ' custom drawing.
                e.Handled = True
            End If
            End Using

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub clbxOherRight_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' blnclbxOtherRight is set only when the grid's focused-row appearance is enabled. It
            ' is never reset here.
            If gvRight.OptionsSelection.EnableAppearanceFocusedRow = True Then
                blnclbxOtherRight = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The box grows to its measured text width plus 30 pixels, for example 150 pixels of text
    ''' gives a width of 180. Once the width reaches 240 or more, later text changes no longer
    ''' resize the box, even if the text gets shorter.
    ''' </summary>
    Private Sub pbxDeletePT_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxDeletePT.EditValueChanged
        Dim g As Graphics
        Dim s As Size
        Try
            If pbxDeletePT.Width >= 240 Then Exit Sub
            ' The Graphics object from CreateGraphics is used only to measure the text and is
            ' disposed right away.
            g = pbxDeletePT.CreateGraphics
            s = g.MeasureString(pbxDeletePT.Text, pbxDeletePT.Font).ToSize
            g.Dispose()
            pbxDeletePT.Size = New Size(s.Width + 30, s.Height)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub pbxDeleteST_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxDeleteST.EditValueChanged
        Dim g As Graphics
        Dim s As Size
        Try
            If pbxDeleteST.Width >= 240 Then Exit Sub
            g = pbxDeleteST.CreateGraphics
            s = g.MeasureString(pbxDeleteST.Text, pbxDeleteST.Font).ToSize
            g.Dispose()
            pbxDeleteST.Size = New Size(s.Width + 30, s.Height)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub pbxDeleteAT_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxDeleteAT.EditValueChanged
        Dim g As Graphics
        Dim s As Size
        Try
            If pbxDeleteAT.Width >= 240 Then Exit Sub
            g = pbxDeleteAT.CreateGraphics
            s = g.MeasureString(pbxDeleteAT.Text, pbxDeleteAT.Font).ToSize
            g.Dispose()
            pbxDeleteAT.Size = New Size(s.Width + 30, s.Height)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets ApplyChange on the focused node only in Edit mode and while blnFillTemplate is False,
    ''' so values loaded into the form during a fill are not flagged.
    ''' </summary>
    Private Sub ProfileProperties1_ProfileChanged(ByVal value As Object) Handles ProfileProperties1.ProfileChanged
        Try
            If strFormMode = "Edit" And blnFillTemplate = False Then
                If Not trvFolder.FocusedNode Is Nothing Then
                    trvFolder.FocusedNode.Item("ApplyChange") = True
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
    ''' Uses the same Edit-mode and blnFillTemplate rule as ProfileChanged for each property value
    ''' edit.
    ''' </summary>
    Private Sub ProfileProperties1_PropValChanged(ByVal irow As Integer, ByVal col As DevExpress.XtraGrid.Columns.GridColumn, ByVal value As Object) Handles ProfileProperties1.PropValChanged
        Try
            If strFormMode = "Edit" And blnFillTemplate = False Then
                If Not trvFolder.FocusedNode Is Nothing Then
                    trvFolder.FocusedNode.Item("ApplyChange") = True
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
    ''' While ExitEvent is True, the handler does nothing at all. Unchecking only sets ApplyChange.
    ''' Checking also updates the focused node's row and calls ApplySubFolder with "AUDIT".
    ''' </summary>
    Private Sub chkSubsettings_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSubsettings.CheckedChanged
        Try
            If ExitEvent = True Then Exit Sub

            If strFormMode = "Edit" And blnFillTemplate = False Then
                If Not trvFolder.FocusedNode Is Nothing Then
                    trvFolder.FocusedNode.Item("ApplyChange") = True
                End If
            End If
            If chkSubsettings.Checked = True Then
                ' If no node is focused here, the exception is logged. If no row matches the ID,
                ' the row is left unchanged.
                Dim rowCategory() As DataRow = dsFolderTemplate.Tables("FolderTemplate").Select("FolTemplateID ='" & trvFolder.FocusedNode.Item("FolTemplateID").ToString & "'")
                If rowCategory.Count > 0 Then
                    rowCategory(0).Item("SubFolder") = True
                    ' ApplyParentAudit becomes True only when the first audit option, index 0, is
                    ' selected.
                    rowCategory(0).Item("ApplyParentAudit") = IIf(rdoAuditOption.SelectedIndex = 0, True, False)
                    ApplySubFolder(rowCategory(0).Item("FolTemplateID").ToString, "AUDIT")
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
