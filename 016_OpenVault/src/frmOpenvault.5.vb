' Runs the vault dialog's file and drawer list, its column sorting, its file-type filter and its
' navigation-bar shortcuts. Mouse-up on the list records the clicked name in strItemSelected and
' switches btnOk and btnCreateLink on or off, based on strOpenFor, the focused tree node and
' btnOk's caption; the blnDoubleClick flag is shared with other handlers and is cleared here.
' Shortcuts are stored as IDs joined by "@" under the "shortcut" key of XMLFlags: GetShortcut
' rebuilds them through FillShortCut, AddShortCut links a new one and writes it back, and clicking
' a link reloads that folder through FillDefaultData and trvdir_Click. Changing the file-type
' lookup, which FillDefaultFilterType fills, refills the focused folder using the pattern kept in
' StrFilterExt. Most handlers send exceptions to WriteLog and show them only when show_error is
' set.
#Region "Imports"
Imports DevExpress.XtraEditors
Imports GalbeRio
#End Region
Partial Public Class frmOpenvault
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub lvdrfl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvdrfl.MouseUp
        Try
            ' When blnServerSide is set, the list ignores mouse-up entirely, so no button state
            ' below changes.
            If blnServerSide Then Exit Sub

            ' A right click on an empty list stops here, and a left click on blank space falls
            ' through to the Else branch that clears the selection.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If lvdrfl.Items.Count = 0 Then
                    Exit Sub
                End If
            End If
            If Not lvdrfl.GetItemAt(e.X, e.Y) Is Nothing Then
                ' When blnDoubleClick is set, this mouse-up does not overwrite strItemSelected or
                ' re-enable OK. The flag is cleared right after, so only one mouse-up is skipped.
                If Not blnDoubleClick Then

                    strItemSelected = lvdrfl.GetItemAt(e.X, e.Y).Text
                    lvdrfl.GetItemAt(e.X, e.Y).Selected = True
                    btnOk.Enabled = True

                End If
                blnDoubleClick = False
                ' In "SCAN" mode OK is enabled whenever items are selected and the focused tree
                ' node's Tag is "0", even on the mouse-up that follows a double click.
                If strOpenFor = "SCAN" Then
                    If lvdrfl.SelectedItems.Count > 0 And trvDir.FocusedNode.Tag = "0" Then
                        btnOk.Enabled = True
                    End If
                End If
                If e.Button = Windows.Forms.MouseButtons.Right Then
                    ' The context menu is offered only for a single selection. Its Tag is the item
                    ' ID: an empty Tag skips the rights check, and "-1" is exempt from it.
                    If lvdrfl.SelectedItems.Count = 1 Then


                        Dim lvItems As String = lvdrfl.SelectedItems(0).Tag.ToString.Trim
                        If lvItems.Length = 0 Then
                        ElseIf Not lvItems.ToString = "-1" Then
                            ' Without the LIST right the user gets message A10, blnPath is cleared
                            ' and the handler returns before any popup appears.
                            If Not FileFolderRight(lvItems, modOpenvault.RIGHT.LIST, Nothing) Then
                                XtraMessageBox.Show(Me, Message("A10"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                blnPath = False
                                Exit Sub
                            End If
                        End If
                        If CType(sender, ListView).SelectedItems.Count > 0 Then
                            ' Items whose Tag starts with "FL" get no popup. Other items open the
                            ' shared shortcut popup in add mode, with btnAdd on and btnRemove off;
                            ' NavBarControl1_MouseUp opens the same popup in remove mode.
                            If Not CType(sender, ListView).SelectedItems(0).Tag.ToString.StartsWith("FL") Then


                                btnAdd.Enabled = True
                                btnRemove.Enabled = False
                                popMenuShortcut.ShowPopup(MousePosition)
                            End If
                        End If
                    End If
                    ' Link creation is turned off when the item's text exactly matches, by a
                    ' case-sensitive binary StrComp, the string form of any nav-bar item;
                    ' otherwise btnCreateLink keeps its state.
                    If lvdrfl.GetItemAt(e.X, e.Y) Is Nothing Then
                        btnCreateLink.Enabled = False
                        Exit Sub
                    Else
                        If lvdrfl.Items.Count > 0 Then
                            If Not lvdrfl.GetItemAt(e.X, e.Y) Is Nothing Then
                                Dim lvItem As String = lvdrfl.GetItemAt(e.X, e.Y).Text
                                Dim intCtr As Int16
                                If NavBarControl1.Items.Count > 0 Then
                                    For intCtr = 0 To NavBarControl1.Items.Count - 1
                                        If StrComp(lvItem, NavBarControl1.Items(intCtr).ToString.Trim, CompareMethod.Binary) = 0 Then
                                            btnCreateLink.Enabled = False
                                            Exit Sub
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                ' Clicking blank space disables OK and link creation and then clears every
                ' selection.
                btnOk.Enabled = False
                btnCreateLink.Enabled = False
                ' A single selection is simply deselected, while several selections are cleared by
                ' walking every item.
                If lvdrfl.SelectedItems.Count = 1 Then
                    If lvdrfl.SelectedItems(0).Selected = True Then

                        lvdrfl.SelectedItems(0).Selected = False

                    End If
                Else
                    If lvdrfl.SelectedItems.Count > 1 Then
                        Dim inti As Int16
                        For inti = 0 To lvdrfl.Items.Count - 1
                            If lvdrfl.Items(inti).Selected = True Then
                                lvdrfl.Items(inti).Selected = False
                                btnOk.Enabled = False
                            End If
                        Next
                    End If
                End If
                'drawer selected
                If StrComp(trvDir.FocusedNode(0).ToString, "Melranex") <> 0 Then

                    ' Away from the "Melranex" node, OK comes back only when its caption, with or
                    ' without the & accelerator, is Create, Save or Open; on "Melranex" it stays
                    ' off.
                    If btnOk.Text = "&Create" Or btnOk.Text = "Create" Or btnOk.Text = "Save" Or btnOk.Text = "&Save" Or btnOk.Text = "Open" Or btnOk.Text = "&Open" Then
                        btnOk.Enabled = True
                    End If
                Else
                    btnOk.Enabled = False
                End If
                ' Clicking blank space after choosing an item undoes that item's effect on the
                ' path. If the last path segment equals strItemSelected it is cut off: for example
                ' "\A\B" with "B" selected becomes "\A".
                If Len(strItemSelected) > 0 And blnDoubleClick = False Then
                    ' If the directory combo already shows the chosen name, the path is left
                    ' untouched.
                    If Len(imgcmbDir.Text) <> 0 Then
                        If StrComp(imgcmbDir.Text.Trim, strItemSelected) = 0 Then
                            blnDoubleClick = False
                            Exit Sub
                        End If
                    End If
                    If txtPath.Text.Substring(txtPath.Text.LastIndexOf("\") + 1) = strItemSelected Then
                        txtPath.Text = txtPath.Text.Substring(0, txtPath.Text.LastIndexOf("\"))
                    End If
                    If lvdrfl.SelectedItems.Count > 0 Then
                        If lvdrfl.SelectedItems(0).Tag.ToString.StartsWith("FL") Then

                            If strOpenFor <> "ADDINS_O" OrElse (strOpenFor = "ADDINS_O" AndAlso blnMultiple = False) Then

                                txtFileName.Text = System.IO.Path.GetFileNameWithoutExtension(lvdrfl.SelectedItems(0).Text)

                            End If

                        End If
                    End If
                End If
                ' Cleared so that the next mouse-up is handled normally.
                blnDoubleClick = False

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lvdrfl_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvdrfl.ColumnClick
        Dim clickedCol As ColumnHeader = Me.lvdrfl.Columns(e.Column)
        Dim Nextsort As SortOrder
        ' m_SortingColumn is the header currently sorted. Its text carries a "> " prefix for
        ' ascending or "< " for descending, and the prefix is stripped before it moves to another
        ' column.
        If Me.m_SortingColumn Is Nothing Then
            ' New column selected, sort ascending
            Nextsort = SortOrder.Ascending
        Else
            ' Reverse sort direction
            If clickedCol.Equals(m_SortingColumn) Then
                ' Clicking the sorted column again flips the direction, so "> Name" becomes "<
                ' Name". Clicking a different column always starts ascending.
                If m_SortingColumn.Text.StartsWith("> ") Then
                    Nextsort = SortOrder.Descending

                Else
                    Nextsort = SortOrder.Ascending

                End If

            Else
                Nextsort = SortOrder.Ascending

            End If

            ' Remove arrow from old sort colum
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)

        End If
        ' Display new sort order
        m_SortingColumn = clickedCol
        ' The prefix is written onto the newly clicked header, and ListViewComparer then sorts by
        ' that column index.
        If Nextsort = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " + m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " + m_SortingColumn.Text

        End If

        ' Create comparer
        Me.lvdrfl.ListViewItemSorter = New ListViewComparer(e.Column, Nextsort)

        'Sort
        Me.lvdrfl.Sort()

    End Sub

    ' The details view's headers. The list view has none: Mono lays a list view with headers out at
    ' the narrowest header's width, drawing long names over the next column.
    Private Sub AddDetailsHeaders()
        ' Outside Details view the list is left without headers. The four columns are appended to
        ' whatever the list already holds.
        If lvdrfl.View <> View.Details Then Return
        lvdrfl.Columns.Add("Name", 150, HorizontalAlignment.Left)
        lvdrfl.Columns.Add("Description", 150, HorizontalAlignment.Left)
        lvdrfl.Columns.Add("Size", 75, HorizontalAlignment.Right)
        lvdrfl.Columns.Add("Created", 150, HorizontalAlignment.Left)
    End Sub

    Private Sub btnDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDetails.Click
        Try
            ' BeginUpdate and EndUpdate stop the list repainting between the view switch and the
            ' header addition.
            lvdrfl.BeginUpdate()
            lvdrfl.View = View.Details
            AddDetailsHeaders()
            lvdrfl.EndUpdate()
            ' btnDetails and btnList act as a toggle pair, and only the unused view stays
            ' clickable.
            btnDetails.Enabled = False
            btnList.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub lkupFileType_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupFileType.EditValueChanged
        Try

            Dim drv As DataRowView
            ' The lookup's value member is colExt, so the row found by the key supplies the
            ' extension pattern, for example "*.txt" for "Text Files".
            drv = lkupFileType.Properties.GetDataSourceRowByKeyValue(lkupFileType.EditValue)
            If drv IsNot Nothing Then
                StrFilterExt = drv(0).ToString

                If Not trvDir.FocusedNode Is Nothing Then
                    ' Only nodes whose Tag is not "0" are refilled with the new filter.
                    If trvDir.FocusedNode.Tag <> "0" Then
                        Dim folderID As String
                        Dim foldername As String

                        ' Node columns 1 and 2 hold backslash paths of IDs and names. Only the
                        ' part after the last backslash is passed on, so "A\B\C" gives "C".
                        folderID = trvDir.FocusedNode.Item(1)
                        foldername = trvDir.FocusedNode.Item(2)

                        ' blndra is raised only for the duration of this FillDrawerFolders call.
                        blndra = True
                        Call FillDrawerFolders(folderID.Substring(folderID.LastIndexOf("\") + 1), foldername.Substring(foldername.LastIndexOf("\") + 1), Nothing, Nothing, Nothing)
                        blndra = False
                        ' The full paths are kept in strnamepath and strfolid after the refill.
                        strnamepath = foldername
                        strfolid = folderID

                    End If
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub FillDefaultFilterType()
        Dim dtbl As New DataTable
        Dim dcolExt As New DataColumn
        Dim dcolName As New DataColumn
        Dim drow As DataRow
        Try
            dtbl.Clear()
            dtbl.Columns.Clear()
            ' colExt holds the pattern used as the value, and colName holds the caption shown in
            ' the drop-down.
            dcolExt.ColumnName = "colExt"
            dcolName.ColumnName = "colName"
            dtbl.Columns.Add(dcolExt)
            dtbl.Columns.Add(dcolName)


            ' "APPEND_PDF_VISAGE" offers only PDF, "ADDINSVIEW" offers all files and Office
            ' documents, and any other mode offers seven general choices.
            If strOpenFor = "APPEND_PDF_VISAGE" Then
                drow = dtbl.NewRow
                drow(0) = "*.pdf"
                drow(1) = "*.pdf"
                dtbl.Rows.Add(drow)
            ElseIf strOpenFor = "ADDINSVIEW" Then
                drow = dtbl.NewRow
                drow(0) = "*.*"
                drow(1) = "All files"
                dtbl.Rows.Add(drow)
                drow = dtbl.NewRow
                drow(0) = "*.doc, *.xls, *.ppt, *.rtf,*.docx,*.xlsx,*.pptx"
                drow(1) = "Office Documents (*.doc, *.xls, *.ppt, *.rtf,*.docx,*.xlsx,*.pptx)"
                dtbl.Rows.Add(drow)
            Else
                drow = dtbl.NewRow
                drow(0) = "*.*"
                drow(1) = "All files"
                dtbl.Rows.Add(drow)
                drow = dtbl.NewRow
                drow(0) = "*.txt"
                drow(1) = "Text Files"
                dtbl.Rows.Add(drow)
                drow = dtbl.NewRow
                drow(0) = "*.Pdf"
                drow(1) = "Portable Document Format (*.pdf)"
                dtbl.Rows.Add(drow)
                drow = dtbl.NewRow
                drow(0) = "*.bmp,*.gif,*.jpg,*.jpeg,*.png,*.ico,*.tif,*.tiff"
                drow(1) = "Image Files (*.bmp,*.gif,*.jpg,*.jpeg,*.png,*.ico,*.tif,*.tiff)"
                dtbl.Rows.Add(drow)
                drow = dtbl.NewRow
                drow(0) = "*.doc,*.xls,*.ppt,*.rtf,*.docx,*.xlsx,*.pptx"
                drow(1) = "Office Documents (*.doc,*.xls,*.ppt,*.rtf,*.docx,*.xlsx,*.pptx)"
                dtbl.Rows.Add(drow)
                drow = dtbl.NewRow
                drow(0) = "*.msg,*.eml "
                drow(1) = "Emails (*.msg,*.eml)"
                dtbl.Rows.Add(drow)
                drow = dtbl.NewRow
                drow(0) = "*.htm,*.html,*.mht,*.mhtml"
                drow(1) = "Web Pages (*.htm,*.html,*.mht,*.mhtml)"
                dtbl.Rows.Add(drow)
            End If
            lkupFileType.Properties.DataSource = dtbl
            lkupFileType.Properties.DisplayMember = dtbl.Columns(1).ToString
            lkupFileType.Properties.ValueMember = dtbl.Columns(0).ToString
            lkupFileType.Properties.ShowHeader = False
            lkupFileType.Properties.ShowFooter = False
            ' HideTextEditor makes the user pick from the list rather than type a pattern.
            lkupFileType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            ' Sizing the drop-down to the row count shows every choice without scrolling.
            lkupFileType.Properties.DropDownRows = dtbl.Rows.Count
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnAdd_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAdd.ItemClick
        Try
            ' The shortcut uses the first selected item's text as caption, its Tag as ID and its
            ' ImageIndex as icon. With nothing selected, SelectedItems(0) throws and the error is
            ' logged.
            AddShortCut(lvdrfl.SelectedItems(0).Text, lvdrfl.SelectedItems(0).Tag, lvdrfl.SelectedItems(0).ImageIndex)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    Private Sub GetShortcut()
        Try
            ' On the server side only the "Melranex" home shortcut (tag "DV", image 2) is shown,
            ' and stored shortcuts are not read.
            If blnServerSide Then
                FillShortCut("Melranex", "DV", 2)
                Exit Sub
            End If
            Dim dtblShortcut As DataTable
            Dim strID() As String
            ' The stored value is split on "@", so "DV@X" yields the entries "DV" and "X".
            strID = XMLFlags.getXml("shortcut").Split("@")
            Dim i As Int16
            For i = 0 To strID.Length - 1
                If strID(i) = "DV" Then
                    FillShortCut("Melranex", "DV", 2)
                    Continue For
                End If
                ' Only 10-character IDs the user may READ are looked up; any other entry is
                ' dropped without notice.
                If strID(i).Length = 10 And FileFolderRight(strID(i), modOpenvault.RIGHT.READ, Nothing) = True Then

                    If strID(i).Length = 10 Then
                        ' A folder yields a shortcut only when it is not flagged deleted and its
                        ' name is not "-1". Its icon is the position of "AUM" plus the iconid in
                        ' IconArrayMain.
                        dtblShortcut = objDB.cmdDataTable("select foldername,iconid from folderstructure where folderid='" & strID(i).ToString.Replace("'", "''") & "' and FOLDERDELETEFLAG='N'")
                        If dtblShortcut.Rows.Count > 0 AndAlso dtblShortcut.Rows(0).Item("FolderName") <> "-1" Then
                            FillShortCut(dtblShortcut.Rows(0).Item("FolderName"), strID(i), IconArrayMain.IndexOf("AUM" & dtblShortcut.Rows(0).Item("Iconid")))
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    Private Sub FillShortCut(ByVal strCaption As String, ByVal strID As String, ByVal imgIndex As Int32)
        Try
            Dim drshortcut As DevExpress.XtraNavBar.NavBarItem
            drshortcut = NavBarControl1.Items.Add
            ' "Melranex" always gets image 2. Other captions use imgIndex, with -1 (icon not
            ' found) or 0 mapped to image 0.
            If strCaption <> "Melranex" Then
                If imgIndex = -1 Or imgIndex = 0 Then
                    drshortcut.LargeImageIndex = 0
                Else
                    drshortcut.LargeImageIndex = imgIndex
                End If


            Else
                drshortcut.LargeImageIndex = 2
            End If

            drshortcut.Caption = strCaption
            drshortcut.Tag = strID
            ' Unlike AddShortCut, no duplicate check or XML write happens here, because the list
            ' is being rebuilt from what is already stored.
            NavBarControl1.ActiveGroup.ItemLinks.Add(drshortcut)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub AddShortCut(ByVal strCaption As String, ByVal strID As String, ByVal imgIndex As Int32)
        Try

            'select group before calling this function
            Dim drshortcut As DevExpress.XtraNavBar.NavBarItem
            drshortcut = NavBarControl1.Items.Add
            If strCaption <> "Melranex" Then
                If imgIndex = 0 Then
                    drshortcut.LargeImageIndex = 0
                Else
                    drshortcut.LargeImageIndex = imgIndex
                End If
            Else
                drshortcut.LargeImageIndex = 2
            End If

            drshortcut.Caption = strCaption
            drshortcut.Tag = strID
            Dim intctr As Int16
            ' A duplicate is judged by Tag string against the active group's links, walked from
            ' last to first. A match shows A1 and stops before the XML is touched.
            For intctr = NavBarControl1.ActiveGroup.ItemLinks.Count - 1 To 0 Step -1
                If NavBarControl1.ActiveGroup.ItemLinks(intctr).Item.Tag.ToString = drshortcut.Tag Then
                    XtraMessageBox.Show(Me, Message("A1"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Next intctr

            NavBarControl1.ActiveGroup.ItemLinks.Add(drshortcut)
            ' The tag is persisted under "shortcut" so that GetShortcut restores it later.
            XMLFlags.editXml("shortcut", drshortcut.Tag, True)
            btnCreateLink.Enabled = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub NavBarControl1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NavBarControl1.MouseUp
        Try
            Dim hInfo As DevExpress.XtraNavBar.NavBarHitInfo
            If e.Button = Windows.Forms.MouseButtons.Right Then
                hInfo = NavBarControl1.CalcHitInfo(New System.Drawing.Point(e.X, e.Y))
                ' A right click on any part of a link (body, caption or image) opens the remove
                ' popup.
                If hInfo.HitTest = DevExpress.XtraNavBar.NavBarHitTest.Link Or hInfo.HitTest = DevExpress.XtraNavBar.NavBarHitTest.LinkCaption Or hInfo.HitTest = DevExpress.XtraNavBar.NavBarHitTest.LinkImage Then
                    If Not hInfo.Link.Item Is Nothing Then
                        ' itemToRemove keeps the item under the pointer as shared form state for
                        ' the remove action.
                        itemToRemove = hInfo.Link.Item
                    End If
                    ' The home "DV" link gets no popup, so it cannot be removed from here,
                    ' although itemToRemove has already been set.
                    If hInfo.Link.Item.Tag = "DV" Then Exit Sub
                    ' The shared popup opens in remove mode, with the clicked link made the
                    ' selected one.
                    btnAdd.Enabled = False
                    btnRemove.Enabled = True
                    NavBarControl1.ActiveGroup.SelectedLink = hInfo.Link
                    popMenuShortcut.ShowPopup(MousePosition)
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

    Private Sub btnRemove_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnRemove.ItemClick
        Try
            RemoveShortcut()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub NavBarControl1_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarControl1.LinkClicked
        Try
            ' "DV" goes to LoadHome. Any other tag is a folder ID loaded by FillDefaultData, and
            ' the tree click handler runs only if that load returns True.
            If e.Link.Item.Tag = "DV" Then
                LoadHome()
            Else
                If FillDefaultData(e.Link.Item.Tag) Then


                    trvdir_Click(sender, e)
                Else
                    ' A folder that cannot be loaded shows A2 and has its shortcut removed.
                    XtraMessageBox.Show((Message("A2")), strDVTitle.ToString, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    RemoveShortcut()
                End If

            End If
            btnCreateLink.Enabled = False
            ' Non-home links enable OK only in Create mode, and the home link disables it.
            If Not e.Link.Item.ToString.Trim = "Melranex" Then
                If btnOk.Text = "&Create" Or btnOk.Text = "Create" Then
                    btnOk.Enabled = True
                End If
            Else
                ' At home the first list item is deselected when it has a Tag. An empty list makes
                ' Items(0) throw into the Catch.
                If Len(lvdrfl.Items(0).Tag) > 0 Then
                    lvdrfl.Items(0).Selected = False
                    btnOk.Enabled = False
                End If
                If btnOk.Text = "&Create" Or btnOk.Text = "Create" Then

                    btnOk.Enabled = False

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
