' Handles the mouse-up on the explorer's list grid (gvExplorer) and its card layout view
' (lvexplorer). It hit-tests the release point to end any pending tree rename, adjust the
' selection and either show a context menu or refresh menu state. Control first restores the tree
' focus to preNode and rejects a blank node name. It then takes the grid path or the layout path
' depending on blnthumbnail. Each path first reacts to the area hit (row or card, empty area,
' column) and then to the mouse button. Class-level flags (blnRename, blnClickOnGrid,
' blnEmptyClick, blnSearchThread) and tree node tags such as "LC", "WF" and "DV" steer every
' branch.
Option Explicit On
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo
Imports DevExpress.XtraTreeList
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraLayout
Imports DevExpress.XtraBars
Imports GalbeRio


Namespace ZenvaVan
Partial Public Class clsGrid

    ''' <summary>
    ''' One handler serves both views, so the body branches on blnthumbnail rather than on sender.
    ''' </summary>
    Public Sub gvExplorer_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lvexplorer.MouseUp, gvExplorer.MouseUp

        Try
            ' The mouse-down flag is cleared before anything else, so it is reset even when a
            ' later branch exits early.
            blnMouseDown = False
            Dim myHitInfo As New GridHitInfo
            Dim myHitInfolayout As New LayoutViewHitInfo
            Dim objTreeListNode As TreeListNode


            Dim SelectedRowHandles As String()
            Dim arrCheckInSelected As String()
            Dim i As Int16
            Dim iCount As Int16
            Dim blnCalcSize As Boolean
            Dim blnEmptyHit As Boolean
            Dim blnIsArchiveCab As Boolean
            ' Starts as True. The empty-area branches set it back to False.
            blnClickOnGrid = True

            ' If the tree focus has drifted from preNode, it is put back, so every later read of
            ' FocusedNode refers to preNode.
            If preNode IsNot objMain.trvExplorer.FocusedNode Then
                objMain.trvExplorer.SetFocusedNode(preNode)
            End If

            Dim str As String = objMain.trvExplorer.FocusedNode.GetDisplayText(0).ToString

            ' A blank or whitespace-only name (for example "  " after Trim) shows message A98 and
            ' puts strOldObjName back into column 0. It then locks the tree editors again and
            ' returns before any hit test.
            If str.Trim = "" Then
                XtraMessageBox.Show(Message("A98"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                objMain.trvExplorer.SetFocusedNode(objMain.trvExplorer.FocusedNode)
                objMain.trvExplorer.FocusedNode.SetValue(0, objMain.strOldObjName)
                objMain.trvExplorer.OptionsBehavior.Editable = False
                objMain.trvExplorer.Columns.Item(1).OptionsColumn.AllowEdit = False
                objMain.trvExplorer.Columns.Item(0).OptionsColumn.AllowEdit = False
                objMain.trvExplorer.OptionsSelection.InvertSelection = True
                Exit Sub
            End If


            ' HitPoint keeps the release position in the view's own client coordinates, as given
            ' by the mouse event.
            HitPoint.X = e.X
            HitPoint.Y = e.Y

            ' Captured once the focus is restored. Its RootNode tag is checked later to pick the
            ' context menu.
            objTreeListNode = objMain.trvExplorer.FocusedNode
            ' blnthumbnail picks the view to hit-test: False uses the grid view gvExplorer, True
            ' uses the layout view lvexplorer.
            If Not blnthumbnail Then
                myHitInfo = gvExplorer.CalcHitInfo(New System.Drawing.Point(e.X, e.Y))

                ' Hit-test results are compared by their enum names. A cell or the row indicator
                ' both count as a click on a row.
                If myHitInfo.HitTest.ToString = "RowCell" OrElse myHitInfo.HitTest.ToString = "RowIndicator" Then


                    ' Focus moves to the clicked row, so later reads of FocusedRowHandle refer to
                    ' the row under the cursor.
                    gvExplorer.FocusedRowHandle = myHitInfo.RowHandle

                    ' A pending rename ends only when the tree node still has text. The tree is
                    ' then made read-only again with inverted selection, and grid editing is
                    ' turned off.
                    If blnRename Then
                        If Not objMain.trvExplorer.FocusedNode.GetDisplayText(0).ToString = "" Then
                            blnRename = False
                            objMain.trvExplorer.OptionsBehavior.Editable = False
                            objMain.trvExplorer.Columns.Item(1).OptionsColumn.AllowEdit = False
                            objMain.trvExplorer.Columns.Item(0).OptionsColumn.AllowEdit = False
                            objMain.trvExplorer.OptionsSelection.InvertSelection = True

                            gvExplorer.OptionsBehavior.Editable = False
                            gvExplorer.OptionsSelection.InvertSelection = False


                        End If
                    End If


                    ' Grid editing is switched off after every row click, whether or not a rename
                    ' was pending.
                    gvExplorer.OptionsBehavior.Editable = False
                    gvExplorer.OptionsSelection.InvertSelection = False


                ElseIf myHitInfo.HitTest.ToString = "EmptyRow" Then
                    ' blnEmptyHit records a click on blank space. It is later passed to
                    ' GridSelectionMenu for watch-folder nodes.
                    blnEmptyHit = True

                    If blnRename Then

                        blnRename = False
                        objMain.trvExplorer.OptionsBehavior.Editable = False
                        objMain.trvExplorer.Columns.Item(1).OptionsColumn.AllowEdit = False
                        objMain.trvExplorer.Columns.Item(0).OptionsColumn.AllowEdit = False
                        objMain.trvExplorer.OptionsSelection.InvertSelection = True
                        gvExplorer.OptionsBehavior.Editable = False
                        gvExplorer.OptionsSelection.InvertSelection = False

                    End If
                    ' A click on empty space clears the grid selection, gives focus back to the
                    ' tree and blanks the status-bar caption and hint.
                    gvExplorer.ClearSelection()
                    objMain.trvExplorer.Focus()
                    blnClickOnGrid = False
                    SetMainForm()
                    objMain.BarStaticblnk.Caption = ""
                    objMain.BarStaticblnk.Hint = ""
                    ' On the Search tab, MenuOnKeyUp gets no node and mode "F". Otherwise it gets
                    ' the focused node with mode "E", and the new-task picture is disabled.
                    If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                        objMain.MenuOnKeyUp(Nothing, "F")
                    Else
                        objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
                        objMain.picNewTask.Enabled = False
                    End If

                ElseIf myHitInfo.HitTest.ToString = "Column" Then

                    ' Column-header clicks are ignored when the focused node's tag is exactly
                    ' "DV".
                    If objMain.trvExplorer.FocusedNode.Tag = "DV" Then
                        Exit Sub
                    End If
                    ' A click on the Icon column header moves the tree focus to focNode's parent
                    ' and refills the tab page.
                    If myHitInfo.Column Is gvExplorer.Columns("Icon") Then
                        objMain.trvExplorer.SetFocusedNode(focNode.ParentNode)
                        objMain.FillTabPage()
                    End If
                End If

                ' The second pass depends on the button. A right-click chooses and shows a popup;
                ' any other button only updates the selection and menu state.
                If e.Button = MouseButtons.Right Then
                    blnRename = False
                    gvExplorer.OptionsBehavior.Editable = False
                    gvExplorer.OptionsSelection.InvertSelection = False
                    If myHitInfo.HitTest.ToString = "EmptyRow" OrElse (blnthumbnail AndAlso blnEmptyClick) Then
                        blnEmptyHit = True
                        blnClickOnGrid = False
                        ' The blank-area menu is built only outside the Search tab. On the Search
                        ' tab no popup is shown and the handler runs on to the end.
                        If objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then

                            ' Nodes under an "LC" or "WF" root get no blank-area menu.
                            If objTreeListNode.RootNode.Tag = "LC" OrElse objTreeListNode.RootNode.Tag = "WF" Then

                                Exit Sub
                            ElseIf objMain.trvExplorer.FocusedNode.Tag.ToString.Substring(0, 2) = "DV" Then

                                objMain.popNewcabFolGridBlank.Caption = "&New Cabinet"
                                objMain.popImportDocsGridBlank.Enabled = False
                                objMain.popScanDocsGridBlank.Enabled = False
                            Else
                                objMain.popNewcabFolGridBlank.Caption = "&New Folder"
                                objMain.popImportDocsGridBlank.Enabled = True
                                objMain.popScanDocsGridBlank.Enabled = True
                            End If

                            ' Paste is offered when the internal cut/copy list has entries.
                            ' Failing that, it is offered when the system clipboard holds a
                            ' file-drop list.
                            If (Not arrCutCopyList Is Nothing) AndAlso arrCutCopyList.Count > 0 Then
                                objMain.popPasteGridBlank.Enabled = True
                            Else

                                Dim objData As New DataObject
                                objData = Clipboard.GetDataObject
                                If objData.GetDataPresent(DataFormats.FileDrop) Then
                                    objMain.popPasteGridBlank.Enabled = True
                                Else
                                    objMain.popPasteGridBlank.Enabled = False
                                End If


                            End If
                            ' An exact "DV" tag overrides the checks above and disables both Paste
                            ' and Customize.
                            If objMain.trvExplorer.FocusedNode.Tag = "DV" Then
                                objMain.popPasteGridBlank.Enabled = False
                                objMain.popCustomizeGridBlank.Enabled = False
                            Else
                                objMain.popCustomizeGridBlank.Enabled = True
                            End If


                            ' The popup opens at the screen cursor position. The handler then
                            ' exits, skipping the rest.
                            objMain.PopupGridBlankArea.ShowPopup(Control.MousePosition)
                            Exit Sub
                        End If
                    Else
                        ' A right-click on a row makes sure the focused row is selected, so the
                        ' menu applies to it.
                        gvExplorer.SelectRow(gvExplorer.FocusedRowHandle)
                        ' On the Search tab or under a "DV" root, the file/folder menu is prepared
                        ' in mode "S" or "E" and shown. Mode "S" also sets blnSearchThread.
                        If objMain.tcmain.SelectedTabPage.Tag = "<Search>" OrElse objTreeListNode.RootNode.Tag = "DV" Then
                            If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then

                                objMain.GridSelectionMenu(True, "S", "N", False)
                                blnSearchThread = True

                            Else
                                objMain.GridSelectionMenu(True, "E", "N", False)
                            End If
                            objMain.PopupGridFileFolder.ShowPopup(Control.MousePosition)
                        Else
                            ' The array is sized from the active view's selected count; three
                            ' selected rows give slots 0 to 2. With nothing selected, New
                            ' String(-1) {} yields an empty array, which leads to the early exit
                            ' further down.
                            SelectedRowHandles = New String(objMain.gvActiveView.SelectedRowsCount - 1) {}

                            i = 0
                            iCount = 0
                            blnCalcSize = False

                            ' With several rows selected, every row of the active view is scanned.
                            ' The Path of each selected row is collected unless it is DBNull, and
                            ' rows whose Tag is "b" are also appended to arrCheckInSelected, which
                            ' grows by one slot per ReDim Preserve.
                            If objMain.gvActiveView.SelectedRowsCount > 1 Then
                                ' The loop counter is Int16, so a view with more than 32767 rows
                                ' raises an overflow that the outer handler logs.
                                For intCount As Int16 = 0 To objMain.gvActiveView.RowCount - 1

                                    If gvExplorer.IsRowSelected(intCount) Then
                                        If objMain.gvActiveView.GetRowCellValue(intCount, "Path") IsNot DBNull.Value Then
                                            SelectedRowHandles(i) = (CStr(gvExplorer.GetRowCellValue(intCount, "Path")))

                                            i = CShort(i + 1)

                                            If objMain.gvActiveView.GetRowCellValue(intCount, "Tag") = "b" Then
                                                ReDim Preserve arrCheckInSelected(iCount)
                                                arrCheckInSelected(iCount) = CStr(objMain.gvActiveView.GetRowCellValue(intCount, "Path"))
                                                iCount = CShort(iCount + 1)
                                            End If
                                        End If
                                    End If

                                Next
                                ' The array is trimmed to the paths actually stored. For example,
                                ' three selected rows with one null Path give i = 2, and ReDim (1)
                                ' leaves two slots. If every Path is null, i = 0 and ReDim (-1)
                                ' leaves an empty array.
                                If Not SelectedRowHandles.Length = i Then
                                    ReDim Preserve SelectedRowHandles(i - 1)
                                End If

                            Else
                                ' With a single selection, slot 0 gets the focused row's Path,
                                ' except under a "WF" root where it stays Nothing. blnCalcSize is
                                ' set when the row's Display Size is null.
                                If SelectedRowHandles.Length > 0 Then
                                    If Not objMain.trvExplorer.FocusedNode.RootNode.Tag = "WF" Then
                                        SelectedRowHandles(0) = CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Path"))
                                    End If

                                    If IsDBNull(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Display Size")) Then
                                        blnCalcSize = True
                                    End If
                                Else
                                    Exit Sub
                                End If
                            End If

                            ' The popup is chosen by the focused node's tag. Tags other than WF,
                            ' DW and SW get the file/folder menu in mode "WF", and "WF" gets
                            ' popupWF. "DW" and "SW" show nothing.
                            If objMain.trvExplorer.FocusedNode.Tag <> "WF" AndAlso objMain.trvExplorer.FocusedNode.Tag <> "DW" Then
                                If objMain.trvExplorer.FocusedNode.Tag <> "SW" Then
                                    objMain.GridSelectionMenu(True, "WF", "N", False)
                                    objMain.PopupGridFileFolder.ShowPopup(Control.MousePosition)

                                End If
                            ElseIf objMain.trvExplorer.FocusedNode.Tag = "WF" Then
                                objMain.popupWF.ShowPopup(Control.MousePosition)
                            End If


                        End If
                    End If
                Else
                    ' A non-right release on a row selects the focused row, unless blncntrl is
                    ' set.
                    If Not myHitInfo.HitTest.ToString = "EmptyRow" Then
                        If Not blncntrl Then
                            gvExplorer.SelectRow(objMain.gvActiveView.FocusedRowHandle)
                        End If
                    End If
                    ' Menu state is refreshed by context: the Search tab uses mode "S", an "LC"
                    ' root uses ClickOnLocalGrid, and a "WF" root updates the watch-folder items
                    ' and then the selection menu. Other roots get no update on this path.
                    If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                        objMain.GridSelectionMenu(False, "S", "N", False)

                    ElseIf objMain.trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                        objMain.ClickOnLocalGrid()

                    ElseIf objMain.trvExplorer.FocusedNode.RootNode.Tag = "WF" Then
                        ' Mode 2 is passed together with the node's tag, its Notes value and its
                        ' parent's tag, so the focused node must have a parent here.
                        objMain.MenuEnableDisableWatchFolder(2, objMain.trvExplorer.FocusedNode.Tag, objMain.trvExplorer.FocusedNode.Item("Notes"), objMain.trvExplorer.FocusedNode.ParentNode.Tag)
                        objMain.GridSelectionMenu(False, "E", "N", blnEmptyHit)
                    End If
                End If
            Else
                ' The layout-view path follows the same steps, using card hit information instead
                ' of grid rows.
                myHitInfolayout = lvexplorer.CalcHitInfo(New System.Drawing.Point(e.X, e.Y))

                ' A hit inside a card or on a field counts as a card click. The fields named
                ' "Prev" and "Next" page through results with get_page(True) or get_page(False).
                If myHitInfolayout.InCard Or myHitInfolayout.InField Then
                    If Not myHitInfolayout.HitField Is Nothing Then
                        If myHitInfolayout.HitField.FieldName = "Prev" Then
                            get_page(True)
                        ElseIf myHitInfolayout.HitField.FieldName = "Next" Then
                            get_page(False)
                        End If
                    End If
                    ' A pending rename ends only when the tree node still has text, the same rule
                    ' as on the grid path.
                    If blnRename Then
                        If Not objMain.trvExplorer.FocusedNode.GetDisplayText(0).ToString = "" Then

                            blnRename = False
                            objMain.trvExplorer.OptionsBehavior.Editable = False
                            objMain.trvExplorer.Columns.Item(1).OptionsColumn.AllowEdit = False
                            objMain.trvExplorer.Columns.Item(0).OptionsColumn.AllowEdit = False
                            objMain.trvExplorer.OptionsSelection.InvertSelection = True
                            lvexplorer.OptionsBehavior.Editable = False

                        End If
                    End If

                    lvexplorer.OptionsBehavior.Editable = False

                ElseIf myHitInfolayout.HitTest.ToString = "CardsArea" Then
                    blnEmptyHit = True
                    If blnRename Then

                        blnRename = False
                        objMain.trvExplorer.OptionsBehavior.Editable = False
                        objMain.trvExplorer.Columns.Item(1).OptionsColumn.AllowEdit = False
                        objMain.trvExplorer.Columns.Item(0).OptionsColumn.AllowEdit = False
                        objMain.trvExplorer.OptionsSelection.InvertSelection = True
                        lvexplorer.OptionsBehavior.Editable = False
                    End If
                    lvexplorer.ClearSelection()
                    blnClickOnGrid = False
                    objMain.trvExplorer.Focus()
                    SetMainForm()
                    objMain.BarStaticblnk.Caption = ""
                    objMain.BarStaticblnk.Hint = ""


                    ' In the layout view the Search tab passes mode "S" to MenuOnKeyUp, where the
                    ' grid path passes "F".
                    If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                        objMain.MenuOnKeyUp(Nothing, "S")
                    Else
                        objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
                    End If
                ElseIf myHitInfolayout.HitTest.ToString = "Column" Then
                    ' A column hit in the layout view ends the handler before any button handling.
                    Exit Sub
                End If

                If e.Button = MouseButtons.Right Then
                    blnRename = False

                    lvexplorer.OptionsBehavior.Editable = False

                    ' blnthumbnail is True on this path, so blnEmptyClick alone also counts as a
                    ' blank-area click.
                    If myHitInfolayout.HitTest.ToString = "CardsArea" OrElse (blnthumbnail AndAlso blnEmptyClick) Then
                        blnEmptyHit = True
                        blnClickOnGrid = False
                        If objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then

                            ' Only an "LC" root is excluded here, so "WF" nodes do get the
                            ' blank-area menu in the layout view.
                            If objTreeListNode.RootNode.Tag = "LC" Then
                                Exit Sub
                            End If
                            If objMain.trvExplorer.FocusedNode.Tag.ToString.Substring(0, 2) = "DV" Then
                                objMain.popNewcabFolGridBlank.Caption = "&New Cabinet"
                                objMain.popImportDocsGridBlank.Enabled = False
                                objMain.popScanDocsGridBlank.Enabled = False
                            Else
                                objMain.popNewcabFolGridBlank.Caption = "&New Folder"
                                objMain.popImportDocsGridBlank.Enabled = True
                                objMain.popScanDocsGridBlank.Enabled = True
                            End If

                            If (Not arrCutCopyList Is Nothing) AndAlso arrCutCopyList.Count > 0 Then
                                objMain.popPasteGridBlank.Enabled = True
                            Else

                                Dim objData As New DataObject
                                objData = Clipboard.GetDataObject
                                If objData.GetDataPresent(DataFormats.FileDrop) Then
                                    objMain.popPasteGridBlank.Enabled = True
                                Else

                                    objMain.popPasteGridBlank.Enabled = False
                                End If


                            End If
                            If objMain.trvExplorer.FocusedNode.Tag = "DV" Then
                                objMain.popPasteGridBlank.Enabled = False
                                objMain.popCustomizeGridBlank.Enabled = False
                            Else
                                objMain.popCustomizeGridBlank.Enabled = True
                            End If


                            objMain.PopupGridBlankArea.ShowPopup(Control.MousePosition)
                            Exit Sub
                        End If


                    Else
                        lvexplorer.SelectRow(lvexplorer.FocusedRowHandle)

                        If objMain.tcmain.SelectedTabPage.Tag = "<Search>" OrElse objTreeListNode.RootNode.Tag = "DV" Then
                            If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                                objMain.GridSelectionMenu(True, "S", "N", False)
                                blnSearchThread = True
                            Else
                                objMain.GridSelectionMenu(True, "E", "N", False)
                            End If

                            objMain.PopupGridFileFolder.ShowPopup(Control.MousePosition)
                        Else
                            ' The selected paths are gathered as on the grid path, but selection
                            ' and Path are read from lvexplorer.
                            SelectedRowHandles = New String(objMain.gvActiveView.SelectedRowsCount - 1) {}
                            i = 0
                            iCount = 0
                            blnCalcSize = False

                            If objMain.gvActiveView.SelectedRowsCount > 1 Then
                                For intCount As Int16 = 0 To objMain.gvActiveView.RowCount - 1

                                    If lvexplorer.IsRowSelected(intCount) Then

                                        If objMain.gvActiveView.GetRowCellValue(intCount, "Path") IsNot DBNull.Value Then
                                            SelectedRowHandles(i) = CStr(lvexplorer.GetRowCellValue(intCount, "Path"))

                                            i = CShort(i + 1)

                                            If objMain.gvActiveView.GetRowCellValue(intCount, "Tag") = "b" Then
                                                ReDim Preserve arrCheckInSelected(iCount)
                                                arrCheckInSelected(iCount) = CStr(objMain.gvActiveView.GetRowCellValue(intCount, "Path"))
                                                iCount = CShort(iCount + 1)
                                            End If
                                        End If
                                    End If

                                Next
                                If Not SelectedRowHandles.Length = i Then

                                    ReDim Preserve SelectedRowHandles(i - 1)
                                End If

                            Else
                                If SelectedRowHandles.Length > 0 Then
                                    If Not objMain.trvExplorer.FocusedNode.RootNode.Tag = "WF" Then
                                        SelectedRowHandles(0) = CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Path"))
                                    End If
                                    If IsDBNull(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Display Size")) Then
                                        blnCalcSize = True
                                    End If
                                Else
                                    Exit Sub
                                End If
                            End If

                            If objMain.trvExplorer.FocusedNode.Tag <> "WF" AndAlso objMain.trvExplorer.FocusedNode.Tag <> "DW" Then
                                If objMain.trvExplorer.FocusedNode.Tag <> "SW" Then
                                    objMain.GridSelectionMenu(True, "WF", "N", False)
                                    objMain.PopupGridFileFolder.ShowPopup(Control.MousePosition)

                                End If
                            ElseIf objMain.trvExplorer.FocusedNode.Tag = "WF" Then
                                objMain.popupWF.ShowPopup(Control.MousePosition)
                            End If

                            ' After the popup, blnIsArchiveCab is False when the focused node's
                            ' column 1 equals the fixed identifier string or the node is
                            ' top-level, and True otherwise.
                            Try
                                If objMain.trvExplorer.FocusedNode.Item(1) = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}" Then
                                    blnIsArchiveCab = False
                                ElseIf objMain.trvExplorer.FocusedNode.Level = 0 Then
                                    blnIsArchiveCab = False
                                Else
                                    blnIsArchiveCab = True
                                End If
                            Catch ex As Exception
                                ' Any failure reading the node shows message A76 with the focused
                                ' card's Name in quotes, then exits.
                                XtraMessageBox.Show(Message("A76") & "'" & lvexplorer.GetRowCellValue(lvexplorer.FocusedRowHandle, lvexplorer.Columns("Name")) & "'.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End Try
                        End If


                    End If
                Else
                    ' Unlike the grid path, roots other than Search, "LC" and "WF" still get the
                    ' selection menu refreshed in mode "E".
                    If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                        objMain.GridSelectionMenu(False, "S", "N", False)
                    ElseIf objMain.trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                        objMain.ClickOnLocalGrid()
                    ElseIf objMain.trvExplorer.FocusedNode.RootNode.Tag = "WF" Then
                        objMain.MenuEnableDisableWatchFolder(2, objMain.trvExplorer.FocusedNode.Tag, objMain.trvExplorer.FocusedNode.Item("Notes"), objMain.trvExplorer.FocusedNode.ParentNode.Tag)
                    Else
                        objMain.GridSelectionMenu(False, "E", "N", blnEmptyHit)
                    End If
                End If

            End If
        Catch ex As Exception
            ' Every exception is written to the log as full text. It is shown in a message box
            ' only when show_error is True.
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub


End Class
End Namespace
