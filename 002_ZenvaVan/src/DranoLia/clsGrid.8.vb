' Handles mouse-up and click on the explorer grid. Both handlers keep the grid in step with the
' node focused in objMain's tree, the rename and edit state, the popup menus and the status bar.
' MouseUp first restores the tree focus and sorts the hit into a row, an empty area or a column
' header, ending any pending rename. A right button then shows the blank-area popup, the
' application's grid popup, or a shell context menu for the selected paths and acts on the command
' picked there; other buttons refresh the selection menus. Click only updates status counts while
' blnSearchThread is set, which the search branch of MouseUp sets.
Option Strict Off
Option Explicit On
Imports DevExpress.XtraEditors
Imports Microsoft.VisualBasic.Compatibility.VB6.Support
Namespace DranoLia
Partial Public Class clsGrid

    ''' <summary>
    ''' Reads and writes shared flags (blnRename, blnClickOnGrid, blnEmptyClick, blnthumbnail,
    ''' blncntrl) and objMain's controls, so the order of the branches below matters.
    ''' </summary>
    Public Sub gvExplorer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvExplorer.MouseUp
        Try

            Dim blnRootNode As Boolean
            Dim objPrevNode As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim objHitInfo As New DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
            Dim strPrevNode As String
            Dim Clipboard As DataObject
            Dim i As Short
            Dim blnEmptyRowClick As Boolean
            Dim arrCopy As String()
            Dim intcopycnt As Integer

            ' Clears the mouse-down flag. blnClickOnGrid starts True and is cleared further down
            ' only when the click lands outside every row.
            blnMouseDown = False
            blnClickOnGrid = True

            ' Puts the tree focus back on preNode when it has moved, so every later read of
            ' FocusedNode in this handler refers to that node.
            If preNode Is objMain.trvExplorer.FocusedNode Then
            Else
                objMain.trvExplorer.SetFocusedNode(preNode)
            End If

            ' Reads the focused node's text before anything else, because an empty name must be
            ' undone first.
            strPrevNode = objMain.trvExplorer.FocusedNode.GetDisplayText(0).ToString

            ' A blank node name means a rename left the name empty. The old name from
            ' strOldObjName is written back, tree editing is switched off and the handler stops
            ' before any grid work.
            If strPrevNode.Trim = "" Then
                XtraMessageBox.Show(Message("A98"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                objMain.trvExplorer.SetFocusedNode(objMain.trvExplorer.FocusedNode)
                objMain.trvExplorer.FocusedNode.SetValue(0, objMain.strOldObjName)
                objMain.trvExplorer.OptionsBehavior.Editable = False
                objMain.trvExplorer.Columns.Item(1).OptionsColumn.AllowEdit = False
                objMain.trvExplorer.Columns.Item(0).OptionsColumn.AllowEdit = False
                objMain.trvExplorer.OptionsSelection.InvertSelection = True
                Exit Sub
            End If
            ' Keeps the release point in HitPoint for other members to read.
            HitPoint.X = e.X
            HitPoint.Y = e.Y
            objPrevNode = objMain.trvExplorer.FocusedNode


            ' CalcHitInfo sorts the point into a region. The HitTest value is compared below by
            ' its enum name as text.
            objHitInfo = gvExplorer.CalcHitInfo(New Point(e.X, e.Y))

            ' A click on a cell or row indicator moves focus to that row. A pending rename ends
            ' only if the tree node still has a non-blank name.
            If objHitInfo.HitTest.ToString = "RowCell" Or objHitInfo.HitTest.ToString = "RowIndicator" Then
                gvExplorer.FocusedRowHandle = objHitInfo.RowHandle

                If blnRename Then
                    If objMain.trvExplorer.FocusedNode.GetDisplayText(0).ToString <> "" Then
                        blnRename = False
                        objMain.trvExplorer.OptionsBehavior.Editable = False
                        objMain.trvExplorer.Columns.Item(1).OptionsColumn.AllowEdit = False
                        objMain.trvExplorer.Columns.Item(0).OptionsColumn.AllowEdit = False
                        objMain.trvExplorer.OptionsSelection.InvertSelection = True
                        gvExplorer.OptionsBehavior.Editable = False
                        gvExplorer.OptionsSelection.InvertSelection = False
                    End If
                End If
                ' Grid editing and inverted selection are switched off after every row hit,
                ' whether or not a rename was active.
                gvExplorer.OptionsBehavior.Editable = False
                gvExplorer.OptionsSelection.InvertSelection = False


            ElseIf objHitInfo.HitTest.ToString = "EmptyRow" Then
                ' Records that no row was hit. The right-click branch and GridSelectionMenu read
                ' this later.
                blnEmptyRowClick = True
                If blnRename Then
                    blnRename = False
                    objMain.trvExplorer.OptionsBehavior.Editable = False
                    objMain.trvExplorer.Columns.Item(1).OptionsColumn.AllowEdit = False
                    objMain.trvExplorer.Columns.Item(0).OptionsColumn.AllowEdit = False
                    objMain.trvExplorer.OptionsSelection.InvertSelection = True
                    gvExplorer.OptionsBehavior.Editable = False
                    gvExplorer.OptionsSelection.InvertSelection = False
                End If
                ' A click on the empty area clears the selection, gives focus back to the tree and
                ' blanks the status panel. MenuOnKeyUp then refreshes the menus: "S" with no node
                ' for the search tab, otherwise "E" with the focused node.
                gvExplorer.ClearSelection()
                objMain.trvExplorer.Focus()
                blnClickOnGrid = False

                objMain.BarStaticblnk.Caption = ""
                objMain.BarStaticblnk.Hint = ""

                If objMain.tcMain.SelectedTabPage.Tag = "<Search>" Then
                    objMain.MenuOnKeyUp(Nothing, "S")
                Else
                    objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
                End If
            End If

            ' A column header hit ends the handler with no menu or selection change.
            If objHitInfo.HitTest.ToString = "Column" Then
                Exit Sub
            End If

            ' A right click always cancels a pending rename first.
            If e.Button = MouseButtons.Right Then
                blnRename = False
                gvExplorer.OptionsBehavior.Editable = False
                gvExplorer.OptionsSelection.InvertSelection = False
                ' The blank-area popup applies to an empty-row hit, or in thumbnail mode when
                ' blnEmptyClick is set. It is skipped on the search tab, under a root tagged "LC",
                ' or when the active view has no focused row (negative handle).
                If objHitInfo.HitTest.ToString = "EmptyRow" Or (blnthumbnail = True And blnEmptyClick = True) Then
                    blnEmptyRowClick = True

                    blnClickOnGrid = False
                    If objMain.tcMain.SelectedTabPage.Tag <> "<Search>" Then
                        If objPrevNode.RootNode.Tag = "LC" Then
                            GoTo Exit_Here
                        Else
                            If objMain.gvActiveView.FocusedRowHandle < 0 Then
                                GoTo Exit_Here
                            End If
                            ' A tag starting with "DV" gets cabinet wording and disables import
                            ' and scan. Any other tag gets folder wording and enables them.
                            If objMain.trvExplorer.FocusedNode.Tag.ToString.Substring(0, 2) = "DV" Then
                                objMain.popNewcabFolGridBlank.Caption = "&New Cabinet"
                                objMain.popImportDocsGridBlank.Enabled = False
                                objMain.popScanDocsGridBlank.Enabled = False
                            Else
                                objMain.popNewcabFolGridBlank.Caption = "&New Folder"
                                objMain.popImportDocsGridBlank.Enabled = True
                                objMain.popScanDocsGridBlank.Enabled = True
                            End If
                            ' Paste is enabled when the internal cut/copy list has entries.
                            ' Otherwise it depends on whether the system clipboard holds a
                            ' file-drop list.
                            If Not (arrCutCopyList Is Nothing) AndAlso arrCutCopyList.Count > 0 Then
                                objMain.popPasteGridBlank.Enabled = True
                            Else
                                Clipboard = New DataObject
                                Clipboard = CType(System.Windows.Forms.Clipboard.GetDataObject(), DataObject)
                                If Clipboard IsNot Nothing AndAlso Clipboard.GetDataPresent(DataFormats.FileDrop) Then
                                    objMain.popPasteGridBlank.Enabled = True
                                Else
                                    objMain.popPasteGridBlank.Enabled = False
                                End If
                            End If
                            ' A node tagged exactly "DV" overrides the clipboard result: paste and
                            ' customize are both disabled.
                            If objMain.trvExplorer.FocusedNode.Tag = "DV" Then
                                objMain.popPasteGridBlank.Enabled = False
                                objMain.popCustomizeGridBlank.Enabled = False
                            Else
                                objMain.popCustomizeGridBlank.Enabled = True

                            End If
                            objMain.PopupGridBlankArea.ShowPopup(System.Windows.Forms.Control.MousePosition)
                        End If
                    Else
                        GoTo Exit_Here
                    End If
                Else
                    ' A right click on a row adds the focused row to the selection before any menu
                    ' is built.
                    gvExplorer.SelectRow(gvExplorer.FocusedRowHandle)
                    ' On the search tab or under a "DV" root, GridSelectionMenu prepares the
                    ' application's own popup. The search path also sets blnSearchThread, which
                    ' gvExplorer_Click requires. The ".." row gets no popup.
                    If objMain.tcMain.SelectedTabPage.Tag = "<Search>" Or objPrevNode.RootNode.Tag = "DV" Then
                        If objMain.tcMain.SelectedTabPage.Tag = "<Search>" Then
                            objMain.GridSelectionMenu(True, "S", "N")
                            blnSearchThread = True
                        Else
                            objMain.GridSelectionMenu(True, "E", "N")
                        End If
                        If Not (objMain.gvActiveView.GetFocusedRowCellValue("Name") = "..") Then

                            objMain.PopupGridFileFolder.ShowPopup(System.Windows.Forms.Control.MousePosition)
                        End If
                    Else
                        ' Every other case uses the shell context menu. arrObj starts sized to the
                        ' selected row count and is trimmed after null paths are skipped.
                        Dim arrObj(objMain.gvActiveView.SelectedRowsCount - 1) As String
                        Dim arrCopyExplorerCABs() As String

                        Dim l As Short = 0
                        Dim intArcCabSel As Short = 0
                        Dim blnIsDBNull As Boolean = False


                        ' With several rows selected, all rows are scanned and the non-null Path
                        ' of each selected row is kept. Rows tagged "b" are also gathered into
                        ' arrCopyExplorerCABs for use after a delete. Example: 3 selected rows,
                        ' one with a null Path, give l = 2, and arrObj is cut to 2 entries.
                        If objMain.gvActiveView.SelectedRowsCount > 1 Then
                            For i = 0 To objMain.gvActiveView.RowCount - 1
                                If gvExplorer.IsRowSelected(i) Then
                                    If Not objMain.gvActiveView.GetRowCellValue(i, "Path") Is DBNull.Value Then
                                        arrObj(l) = gvExplorer.GetRowCellValue(i, "Path")
                                        l += 1
                                        If objMain.gvActiveView.GetRowCellValue(i, "Tag") = "b" Then
                                            ReDim Preserve arrCopyExplorerCABs(intArcCabSel)
                                            arrCopyExplorerCABs(intArcCabSel) = objMain.gvActiveView.GetRowCellValue(i, "Path")
                                            intArcCabSel += 1
                                        End If
                                    End If
                                End If

                            Next
                            If Not arrObj.Length = l Then
                                ReDim Preserve arrObj(l - 1)
                            End If
                        Else
                            ' With one row, the ".." row ends the handler. Otherwise the focused
                            ' row's path is used, and a null "Display Size" sets blnIsDBNull. That
                            ' flag is passed to the shell menu and gates the new-tab action.
                            If arrObj.Length > 0 Then
                                If objMain.gvActiveView.GetFocusedRowCellValue("Name") = ".." Then
                                    GoTo Exit_Here
                                End If
                                arrObj(0) = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Path")
                                If IsDBNull(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Display Size")) Then
                                    blnIsDBNull = True
                                End If
                            Else
                                GoTo Exit_Here
                            End If
                        End If
                        Try
                            ' blnRootNode is False when the node's second column holds that fixed
                            ' shell identifier or the node is at level 0, and True for any deeper
                            ' node.
                            If objMain.trvExplorer.FocusedNode.Item(1) = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}" Then
                                blnRootNode = False
                            ElseIf objMain.trvExplorer.FocusedNode.Level = 0 Then
                                blnRootNode = False
                            Else
                                blnRootNode = True
                            End If

                            ' The shell menu receives the paths, the mouse position converted to
                            ' twips, an owner window handle, the two flags and a mode flag. Nodes
                            ' tagged "LC", "MN" or "MWN", and level-1 "MC" nodes, use the grid's
                            ' handle with False. The rest use a thumbnail tile or pnlThControl
                            ' with True.
                            Dim smpX As New DVProfShellContext.ShellContextClass
                            Select Case objMain.trvExplorer.FocusedNode.Tag
                                Case "LC", "MN", "MWN"
                                    smpX.ShellContextMenu(arrObj, PixelsToTwipsX(e.X), PixelsToTwipsY(e.Y), gdExplorer.Handle.ToInt64(), blnIsDBNull, blnRootNode, False, "YOUR-LICENSE-KEY")
                                Case "MC"
                                    If objMain.trvExplorer.FocusedNode.Level = 1 Then
                                        smpX.ShellContextMenu(arrObj, PixelsToTwipsX(e.X), PixelsToTwipsY(e.Y), gdExplorer.Handle.ToInt64(), blnIsDBNull, blnRootNode, False, "YOUR-LICENSE-KEY")
                                    Else
                                        If blnthumbnail = True Then
                                            Dim ctl As System.Windows.Forms.Control = CType(objMain.tcMain.SelectedTabPage.Controls("pnlthControl").Controls("pnlwindow"), System.Windows.Forms.Control)
                                            Dim uc As System.Windows.Forms.Control
                                            ' Each control in the thumbnail window is cast to
                                            ' UCth, and the menu is shown over the tile whose Fid
                                            ' matches the focused row's ID.
                                            For Each uc In ctl.Controls
                                                If CType(uc, UCth).Fid = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "ID") Then
                                                    smpX.ShellContextMenu(arrObj, PixelsToTwipsX(e.X), PixelsToTwipsY(e.Y), CType(uc, UCth).Handle.ToInt64(), blnIsDBNull, blnRootNode, True, "YOUR-LICENSE-KEY")
                                                End If
                                            Next
                                        Else
                                            smpX.ShellContextMenu(arrObj, PixelsToTwipsX(e.X), PixelsToTwipsY(e.Y), pnlThControl.Handle.ToInt64(), blnIsDBNull, blnRootNode, True, "YOUR-LICENSE-KEY")
                                        End If
                                    End If
                                Case Else
                                    If blnthumbnail = True Then
                                        Dim ctl As System.Windows.Forms.Control = CType(objMain.tcMain.SelectedTabPage.Controls("pnlthControl").Controls("pnlwindow"), System.Windows.Forms.Control)
                                        Dim uc As System.Windows.Forms.Control
                                        For Each uc In ctl.Controls
                                            If CType(uc, UCth).Fid = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "ID") Then
                                                smpX.ShellContextMenu(arrObj, PixelsToTwipsX(e.X), PixelsToTwipsY(e.Y), CType(uc, UCth).Handle.ToInt64, blnIsDBNull, blnRootNode, True, "YOUR-LICENSE-KEY")
                                            End If
                                        Next
                                    Else
                                        smpX.ShellContextMenu(arrObj, PixelsToTwipsX(e.X), PixelsToTwipsY(e.Y), pnlThControl.Handle.ToInt64(), blnIsDBNull, blnRootNode, True, "YOUR-LICENSE-KEY")
                                    End If
                            End Select
                            ' After the menu closes, smpX's flags tell which command was picked.
                            ' They are tested in order and only the first True one is handled.
                            If smpX.NewTabClick = True Then
                                ' New tab applies only to rows with a null size. If selectTabPage
                                ' finds no tab for the path, the last tab is selected and
                                ' FolderOpenByPath loads the path into it.
                                If blnIsDBNull Then
                                    If objMain.selectTabPage(CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Path"))) = False Then
                                        objMain.tcMain.SelectedTabPage = objMain.tcMain.TabPages(objMain.tcMain.TabPages.Count - 1)
                                        FolderOpenByPath(objMain.trvExplorer.FocusedNode, CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Path")))
                                    End If
                                End If
                            ElseIf smpX.CutClick Then
                                ' Cut and copy only record strCutorCopy (and cutNode for cut).
                                ' Other code reads these values when pasting.
                                strCutorCopy = "Cut"
                                cutNode = objMain.trvExplorer.FocusedNode
                            ElseIf smpX.CopyClick Then
                                strCutorCopy = "Copy"
                            ElseIf smpX.RenameClick Then
                                objMain.RenameObjectFromGrid()
                            ElseIf smpX.PasteClick Then
                                ' After a paste, the tree node is reloaded and the tab is refilled
                                ' so the new items appear.
                                RefreshLocalComputer(objMain.trvExplorer.FocusedNode)
                                objMain.FillTabPage()
                            ElseIf smpX.DeleteClick Then

                                ' After a delete, each "b"-tagged path that no longer exists on
                                ' disk has its tab closed before the tree and tab are refreshed.
                                If Not arrCopyExplorerCABs Is Nothing Then
                                    For intcopycnt = 0 To arrCopyExplorerCABs.Length - 1
                                        If Not IO.Directory.Exists(arrCopyExplorerCABs(intcopycnt)) Then
                                            objMain.CloseTabLocalComputer(arrCopyExplorerCABs(intcopycnt))
                                        End If
                                    Next
                                End If

                                RefreshLocalComputer(objMain.trvExplorer.FocusedNode)
                                objMain.FillTabPage()

                            ElseIf smpX.BurnCDClick Then
                                ' The burn command copies Name, Path, Size and Tag of each
                                ' selected row with a non-null Path into a DataTable. The row
                                ' array is reused because DataRowCollection.Add copies its values.
                                Dim row As Object() = New Object(3) {}
                                Dim objDt As New DataTable
                                objDt.Columns.Add("Name")
                                objDt.Columns.Add("Path")
                                objDt.Columns.Add("Size")
                                objDt.Columns.Add("Tag")
                                Dim rows As Integer() = gvExplorer.GetSelectedRows()
                                arrCopy = New String(gvExplorer.SelectedRowsCount - 1) {}
                                Dim rowHandle As Integer

                                For rowHandle = 0 To rows.Length - 1
                                    If Not gvExplorer.GetRowCellValue(rows(rowHandle), gvExplorer.Columns("Path")) Is DBNull.Value Then
                                        row(0) = gvExplorer.GetRowCellValue(rows(rowHandle), "Name")
                                        row(1) = gvExplorer.GetRowCellValue(rows(rowHandle), "Path")
                                        row(2) = gvExplorer.GetRowCellValue(rows(rowHandle), "Size")
                                        row(3) = gvExplorer.GetRowCellValue(rows(rowHandle), "Tag")
                                        objDt.Rows.Add(row)
                                        ' arrCopy is filled at the same index as the selection, so
                                        ' rows skipped for a null Path leave Nothing in their
                                        ' slots.
                                        arrCopy(rowHandle) = gvExplorer.GetRowCellValue(rows(rowHandle), "Path")
                                    End If
                                Next
                                ' The burn form is shown modally and disposed once ShowDialog
                                ' returns.
                                Dim frmBurn As New frmBurnToCD(objDt, True)
                                frmBurn.ShowDialog()
                                frmBurn.Dispose()
                            ElseIf smpX.RenameClick Then
                            End If
                            smpX = Nothing

                        Catch ex As Exception
                            ' Any failure while building or acting on the shell menu is reported
                            ' as message A76 with the focused row's name, and the handler exits.
                            XtraMessageBox.Show(Message("A76") & "'" & gvExplorer.GetRowCellValue(gvExplorer.FocusedRowHandle, gvExplorer.Columns("Name")) & "'.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End Try
                        GoTo Exit_Here
                    End If
                End If

            Else
                ' Any button other than right selects the focused row, except on an empty-row hit
                ' or while blncntrl is set. The menus are then refreshed: search mode,
                ' ClickOnLocalGrid for an "LC" root, or explorer mode with the empty-row flag.
                If objHitInfo.HitTest.ToString <> "EmptyRow" AndAlso Not blncntrl Then
                    gvExplorer.SelectRow(objMain.gvActiveView.FocusedRowHandle)
                End If
                If objMain.tcMain.SelectedTabPage.Tag = "<Search>" Then
                    objMain.GridSelectionMenu(False, "S", "N")
                ElseIf objMain.trvExplorer.FocusedNode.RootNode.Tag = "LC" Then


                    objMain.ClickOnLocalGrid()
                Else
                    objMain.GridSelectionMenu(False, "E", "N", blnEmptyRowClick)
                End If
            End If
Exit_Here:
            Exit Sub
        Catch ex As Exception
            ' Unexpected errors are always logged and shown in a message box only when Show_Error
            ' is set.
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Updates the status bar selection counts after a click on the grid.
    ''' </summary>
    Sub gvExplorer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvExplorer.Click
        Try
            ' Exits when the focused node's root has no tag, or unless blnSearchThread was set by
            ' a search right-click.
            If objMain.trvExplorer.FocusedNode.RootNode.Tag = Nothing Then Exit Sub
            If Not blnSearchThread Then Exit Sub
            If Not objMain.gvActiveView Is Nothing Then
                ' Reads the first row's name from column 0. When that row is ".." and selected, it
                ' is left out of the count. Example: 4 selected including ".." gives "3 Objects
                ' Selected".
                Dim strName As String = objMain.gvActiveView.GetRowCellValue(0, objMain.gvActiveView.Columns(0))
                Dim intTotal As Integer = objMain.gvActiveView.SelectedRowsCount
                If strName = ".." And objMain.gvActiveView.IsRowSelected(0) Then
                    intTotal = intTotal - 1
                End If
                objMain.BarStaticLeftPane.Caption = intTotal & " Objects Selected"
                ' For exactly one real object on the search tab, the first 10 characters of its ID
                ' go to GetPath with "N". The text after the first ">" is shown with a fixed
                ' prefix; for example "A>B" shows B.
                If intTotal = 1 And strName <> ".." And objMain.tcMain.SelectedTabPage.Tag = "<Search>" Then
                    Dim strSplitText() As String = GetPath(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("ID")).ToString.Substring(0, 10), "N").Split(">")
                    objMain.BarStaticblnk.Caption = "Melranex\" & strSplitText(1)
                    objMain.BarStaticblnk.Hint = "Melranex\" & strSplitText(1)
                Else
                    objMain.BarStaticblnk.Hint = ""
                End If
                ' Only the search tab shows the grid's total row count.
                If objMain.tcMain.SelectedTabPage.Tag = "<Search>" Then
                    objMain.barStaticTotal.Caption = "Total Objects: " & gvExplorer.RowCount
                End If
            End If
            ' Focus goes back to the active view after the status update.
            objMain.gvActiveView.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
