' Handles the main form's toolbar and menu events: switching the current tab between a grid and a
' thumbnail view, giving the grid its detail look, setting the task buttons, closing side panels,
' renaming explorer folders and opening help pages. Tab pages carry their folder key in Tag, and a
' page's front control, Controls(0), decides which view is showing. The thumbnail switch stores a
' per-user, per-folder mark in the foldersetting table. The rename handler writes to
' FOLDERSTRUCTURE and DRAWER, or moves a directory on disk. Renaming needs blnRename, tempnode,
' strOldObjName and preNode set before the edit ends.
Imports DevExpress.XtraGrid
Imports DevExpress.Skins
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.LookAndFeel
Imports DranoLia.Objects
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports System.IO
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraBars


Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region " DECLARATION "

#End Region

#Region " EVENTS "

    ''' <summary>
    ''' Switches the active tab between views. A front control with no Tag is taken as the grid, so
    ''' a thumbnail view is created on top of it. Otherwise the front control is disposed to bring
    ''' the grid back, and the button's caption, hint and glyph return to their grid-view state. For
    ''' folder tabs the choice is kept in the foldersetting row with propertyid TH0000: adding 200
    ''' to orderid marks grid view, and subtracting it marks thumbnails.
    ''' </summary>
    Private Sub tbtnThumbnail_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnthumbnails.ItemClick, mnuThumbnails.ItemClick
        Dim dbspace As String
        ' blnStartThumbnail blocks a second click from both handled buttons while a switch is
        ' running. The check stands before Try, so a rejected click does not reach the Finally
        ' block, which clears the flag on every other exit, including exceptions.
        If blnStartThumbnail Then
            Exit Sub
        End If
        Try
            blnStartThumbnail = True
            Dim orderid, position, resultcode As Integer
            ' Search-result tabs are tagged "<Search>" and have no folder to store a setting for,
            ' so this branch switches the view and leaves without touching the database.
            If tcMain.SelectedTabPage.Tag = "<Search>" Then
                dbspace = "<Search>"
                If tcMain.SelectedTabPage.Controls(0).Tag Is Nothing Then
                    objMain.pnlPicture.Visible = False
                    objMain.mnuPrint.Enabled = False
                    objGrid = New clsGrid
                    objGrid.ThumbnailViewCreate()
                    ' blnthumbnail records that thumbnails are in front; the rename handler reads
                    ' it before it touches the grid's selection options.
                    blnthumbnail = True
                Else
                    blnthumbnail = False
                    objMain.mnuPrint.Enabled = True

                    ' The preview panel comes back only while its menu item is checked, so a panel
                    ' the user closed stays hidden.
                    If mnuImagePreview.Checked Then
                        objMain.pnlPicture.Visible = True
                    End If
                    ' Puts back the same glyph, index 3, that the grid branch further down also
                    ' sets.
                    objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(3)
                    objMain.tbtnthumbnails.Caption = "Thumbnails"
                    objMain.tbtnthumbnails.Hint = "Thumbnail View"
                    objMain.mnuThumbnails.Caption = "Thumbnails"
                    ' Dispose takes the control off the tab page and disposes its child controls,
                    ' so the following Controls(0) is the control that was beneath it, normally
                    ' the grid.
                    tcMain.SelectedTabPage.Controls(0).Dispose()
                    tcMain.SelectedTabPage.Controls(0).BringToFront()
                End If
                blnStartThumbnail = False
                Exit Sub
            End If
            ' The first two characters of the focused explorer node's Tag select the setting key.
            ' "DV" uses the row with a null folderid, "DR" uses the node's second column value,
            ' and "FD" uses the whole Tag.
            If trvExplorer.FocusedNode.Tag.Substring(0, 2) = "DV" Then
                dbspace = "DV"
            ElseIf trvExplorer.FocusedNode.Tag.substring(0, 2) = "DR" Then
                dbspace = objMain.trvExplorer.FocusedNode(1)
            ElseIf trvExplorer.FocusedNode.Tag.substring(0, 2) = "FD" Then
                dbspace = trvExplorer.FocusedNode.Tag
            End If

            If tcMain.SelectedTabPage.Controls(0).Tag Is Nothing Then
                ' Nodes under a root tagged "LC" are on-disk folders, so no setting is stored for
                ' them, although the view still switches below.
                If trvExplorer.FocusedNode.RootNode.Tag.Substring(0, 2) <> "LC" Then
                    If dbspace = "DV" Then
                        ' A result of -1 leads to inserting a new row with orderid 0. An orderid
                        ' of 200 or more carries the grid-view mark, which is taken off. Example:
                        ' a stored 3 became 203 when the grid was last chosen, and this step
                        ' brings it back to 3.
                        orderid = MainModule.objDB.cmdExecuteScalar("select orderid from foldersetting where folderid is null and USERID='" & Replace(MainModule.strUserId, "'", "''") & "' and propertyid='TH0000'", False)
                        If orderid = -1 Then
                            MainModule.objDB.cmdExecuteNonQuery("insert into foldersetting values(null,'TH0000',0,'" & Replace(MainModule.strUserId, "'", "''") & "')", Nothing, Nothing)

                        ElseIf orderid >= 200 Then
                            MainModule.objDB.cmdExecuteNonQuery("update foldersetting set orderid= (orderid - 200) where folderid is null and USERID='" & Replace(MainModule.strUserId, "'", "''") & "' and propertyid='TH0000'", Nothing, Nothing)
                        End If
                    Else
                        orderid = MainModule.objDB.cmdExecuteScalar("select orderid from foldersetting where folderid='" & Replace(dbspace, "'", "''") & "'and USERID='" & Replace(MainModule.strUserId, "'", "''") & "' and propertyid='TH0000'", False)
                        If orderid = -1 Then
                            MainModule.objDB.cmdExecuteNonQuery("insert into foldersetting values('" & Replace(dbspace, "'", "''") & "','TH0000',0,'" & Replace(MainModule.strUserId, "'", "''") & "')", Nothing, Nothing)

                        ElseIf orderid >= 200 Then
                            MainModule.objDB.cmdExecuteNonQuery("update foldersetting set orderid= (orderid - 200) where folderid='" & Replace(dbspace, "'", "''") & "'and USERID='" & Replace(MainModule.strUserId, "'", "''") & "' and propertyid='TH0000'", Nothing, Nothing)
                        End If
                    End If
                End If
                ' A new clsGrid replaces objGrid on each switch to thumbnails. The preview panel
                ' and the print menu stay off while the thumbnail view is in front.
                objGrid = New clsGrid
                objMain.pnlPicture.Visible = False
                objMain.mnuPrint.Enabled = False
                objGrid.ThumbnailViewCreate()
                blnthumbnail = True

            Else
                objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(3)
                objMain.tbtnthumbnails.Caption = "Thumbnails"
                objMain.tbtnthumbnails.Hint = "Thumbnail View"
                objMain.mnuThumbnails.Caption = "Thumbnails"
                blnthumbnail = False
                ' Adding 200 marks grid view while keeping the lower part of orderid, so the
                ' subtraction above can restore the same value.
                If dbspace = "DV" Then
                    MainModule.objDB.cmdExecuteNonQuery("update foldersetting set orderid= (orderid + 200) where folderid is null and USERID='" & Replace(MainModule.strUserId, "'", "''") & "' and propertyid='TH0000'", Nothing, Nothing)
                Else
                    MainModule.objDB.cmdExecuteNonQuery("update foldersetting set orderid= (orderid + 200) where folderid='" & Replace(dbspace, "'", "''") & "'and USERID='" & Replace(MainModule.strUserId, "'", "''") & "' and propertyid='TH0000'", Nothing, Nothing)
                End If
                ' Same dispose-then-raise step as the search branch: the thumbnail control leaves
                ' the page, and the control now at index 0 is brought forward.
                tcMain.SelectedTabPage.Controls(0).Dispose()
                tcMain.SelectedTabPage.Controls(0).BringToFront()
                objMain.mnuPrint.Enabled = True
                If mnuImagePreview.Checked Then
                    mnuImagePreview.Enabled = True
                    objMain.pnlPicture.Visible = True
                End If
            End If

            blnStartThumbnail = False
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            If Show_Error = True Then MsgBox(Ex.ToString)
        Finally
            blnStartThumbnail = False
        End Try
    End Sub

    ''' <summary>
    ''' Gives the active grid its detail look: rows 20 pixels high, no horizontal lines, the Icon
    ''' column first and no scroll style flags. If the tab's front control is not a GridControl, the
    ''' cast below throws and the error is only logged.
    ''' </summary>
    Private Sub tbtnDetail_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDetail.ItemClick
        Try
            gvActiveView.RefreshData()
            gvActiveView.RowHeight = 20
            gvActiveView.OptionsView.ShowHorzLines = False
            gvActiveView.Columns("Icon").VisibleIndex = 0
            gvActiveView.RowSeparatorHeight = -1
            gvActiveView.ScrollStyle = DevExpress.XtraGrid.Views.Grid.ScrollStyleFlags.None
            CType(tcMain.SelectedTabPage.Controls(0), DevExpress.XtraGrid.GridControl).Refresh()
            gvActiveView.Focus()
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            If Show_Error = True Then MsgBox(Ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the task toolbar to match the current task tab in three stages. First every button is
    ''' turned on. Then filter mode or the focused node narrows them. Finally an empty grid turns
    ''' off each button that needs a task to act on.
    ''' </summary>
    Private Sub SetTaskToolbar()
        Dim blnFilter As Boolean
        Try
            ' Filter mode is set by a SimpleButton captioned "Current Tasks" anywhere on the tab
            ' page; one such button or several give the same result.
            For Each ctl As Control In tcMain.SelectedTabPage.Controls
                If TypeOf ctl Is SimpleButton Then
                    If ctl.Text = "Current Tasks" Then
                        blnFilter = True
                    End If
                End If
            Next
            tbtnNewTask.Enabled = True
            tbtnEditTask.Enabled = True
            tbtnDeleteTask.Enabled = True
            tbtnPriority.Enabled = True
            tbtnMarkDone.Enabled = True
            tbtnFileTask.Enabled = True
            ' In normal mode, a focused node whose first cell has "In" at indexes 5 and 6 leaves
            ' only Edit and Mark Done enabled. Example: "Task Inbox" has "I" at 5 and "n" at 6, so
            ' New, Delete, Priority and File are turned off.
            If blnFilter = False Then
                ' This reads characters 5 and 6 of the focused task node's first cell. A shorter
                ' value, or no focused node, leaves these buttons as set above.
                If trvTask.FocusedNode IsNot Nothing AndAlso trvTask.FocusedNode.Item(0).ToString.Length >= 7 AndAlso trvTask.FocusedNode.Item(0).ToString.Substring(5, 2) = "In" Then
                    tbtnNewTask.Enabled = False
                    tbtnDeleteTask.Enabled = False
                    tbtnPriority.Enabled = False
                    tbtnFileTask.Enabled = False
                End If
                tbtnFileTask.Glyph = imglstTaskActions.Images(8)
                tbtnFileTask.Caption = "File Task"
            Else
                tbtnFileTask.Glyph = imglstTaskActions.Images(9)
                tbtnFileTask.Enabled = True
                tbtnNewTask.Enabled = False
                tbtnEditTask.Enabled = False
                tbtnDeleteTask.Enabled = False
                tbtnPriority.Enabled = False
                tbtnMarkDone.Enabled = False
                tbtnFileTask.Caption = "Unfile Task"
            End If
            ' This runs last, so it overrides both modes. With no rows only New Task can stay
            ' enabled, and in filter mode that button is already off, so every button ends
            ' disabled.
            If Not gvActiveView Is Nothing AndAlso gvActiveView.RowCount = 0 Then
                tbtnEditTask.Enabled = False
                tbtnDeleteTask.Enabled = False
                tbtnPriority.Enabled = False
                tbtnMarkDone.Enabled = False
                tbtnFileTask.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the task panel only after the user confirms. The menu check, the panel and the stored
    ''' ShowTask value are changed together so they agree. SetRightPanel runs after the panel is
    ''' hidden, so it sees the new state.
    ''' </summary>
    Private Sub cmdTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTask.Click
        Try
            If XtraMessageBox.Show(Message("A134"), strDVTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.OK Then
                mnuChkTask.Checked = False
                pnlTask.Visible = False
                editXml("ShowTask", "False", False)
                SetRightPanel()
            End If
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            If Show_Error = True Then MsgBox(Ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same confirm-and-hide sequence as the task panel, for the profile panel and its ShowProfile
    ''' value.
    ''' </summary>
    Private Sub cmdProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProfile.Click
        Try
            If XtraMessageBox.Show(Message("A134"), strDVTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.OK Then
                mnuChkProfile.Checked = False
                pnlProperty.Visible = False
                editXml("ShowProfile", "False", False)
                SetRightPanel()
            End If
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            If Show_Error = True Then MsgBox(Ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sort comparison hook for the explorer tree. Setting Result to 0 reports two nodes as equal,
    ''' which gives the sort no key to reorder them. This happens for an LC root compared with a DV
    ''' root, and for any two children of an LC node. Other pairs keep the Result they came in with,
    ''' and so does any pair whose check throws, because the catch is empty.
    ''' </summary>
    Private Sub trvExplorer_CompareNodeValues(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CompareNodeValuesEventArgs) Handles trvExplorer.CompareNodeValues
        Try
            If e.Node1.RootNode.Tag = "LC" And e.Node2.RootNode.Tag = "DV" Then
                e.Result = 0
            End If
            If e.Node1.ParentNode IsNot Nothing And e.Node2.ParentNode IsNot Nothing Then
                If e.Node1.ParentNode.Tag = "LC" And e.Node2.ParentNode.Tag = "LC" Then
                    e.Result = 0
                End If
            End If

        Catch Ex As Exception
        End Try
    End Sub

#Region "Rename Treelist Node"

    ''' <summary>
    ''' Commits an in-place rename of an explorer node once its cell value changes, and does so only
    ''' while blnRename is set. It reads the typed name from tempnode. It puts strOldObjName back
    ''' when the name is blank, has a forbidden character, starts with a dot, makes the path too
    ''' long or matches another cabinet. Folders under a DV root are renamed in the database.
    ''' Folders under an LC root are moved on disk, and then node paths and open tabs follow the new
    ''' path.
    ''' </summary>
    Private Sub trvExplorer_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles trvExplorer.CellValueChanged
        ' False from the start of a rename until its name is saved: a failure in between puts the
        ' old name back on the node.
        Dim blnApplied As Boolean = Not blnRename
        Try
            If blnRename = True Then
                Dim strmesg, ar_strmesg(), folderid, strParentPath As String
                Dim i, j As Int16
                Dim obj As Object

                ' Column 0 of tempnode holds the display name being edited. Column 1 holds its key
                ' path, which is used below both as a folder id and for path lookups.
                strmesg = tempnode.GetDisplayText(0)
                ' A blank name, or one of only spaces, restores the old name and leaves column 0
                ' editable for another try. blnRename stays set, so the next change is checked the
                ' same way.
                If strmesg.Trim = "" Then
                    trvExplorer.SetFocusedNode(tempnode)
                    trvExplorer.FocusedNode.SetValue(0, strOldObjName)
                    trvExplorer.OptionsBehavior.Editable = True
                    trvExplorer.Columns(1).OptionsColumn.AllowEdit = False
                    trvExplorer.Columns(0).OptionsColumn.AllowEdit = True
                    trvExplorer.OptionsSelection.InvertSelection = True
                    Exit Sub
                Else
                    ' Checkstring is given the characters / \ : * ? < > | and the double quote,
                    ' and the message lists them for the user. Names that start with "." are
                    ' refused as well.
                    If Checkstring(strmesg.Trim, "/\" & ":" & "*" & "?" & "<" & ">|" & "" & """") Or strmesg.ToString.Trim.StartsWith(".") Then
                        XtraMessageBox.Show(Message("A62") & vbCrLf & "\/:*?<>| ", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        trvExplorer.SetFocusedNode(tempnode)
                        trvExplorer.FocusedNode.SetValue(0, strOldObjName)
                        trvExplorer.OptionsBehavior.Editable = True
                        trvExplorer.Columns(1).OptionsColumn.AllowEdit = False
                        trvExplorer.Columns(0).OptionsColumn.AllowEdit = True
                        trvExplorer.OptionsSelection.InvertSelection = True
                        Exit Sub
                    Else
                        trvExplorer.SetFocusedNode(tempnode)
                        trvExplorer.OptionsBehavior.Editable = True
                        trvExplorer.Columns(1).OptionsColumn.AllowEdit = False
                        trvExplorer.Columns(0).OptionsColumn.AllowEdit = True
                        trvExplorer.OptionsSelection.InvertSelection = True
                        ' Trailing dots are dropped before saving. Example: "Reports.." becomes
                        ' "Reports", and that text is written back into the node.
                        If strmesg.ToString.Trim.EndsWith(".") Then
                            strmesg = strmesg.ToString.TrimEnd(".")
                            trvExplorer.FocusedNode.SetValue(0, strmesg)
                        End If
                        obj = trvExplorer.FocusedNode.RootNode.Tag
                        If obj = "DV" Then 'Not Local Drive
                            ' An unchanged name skips all database work, while the editing flags
                            ' at the end are still reset.
                            If strOldObjName <> strmesg Then
                                ' The part after the first ">" of GetPath's result is used as the
                                ' folder's full path. Its directory plus the new name may not
                                ' exceed 256 characters.
                                strParentPath = GetPath(System.IO.Path.GetFileNameWithoutExtension(tempnode.GetDisplayText(1)), "N")
                                ar_strmesg = strParentPath.Split(">")
                                If (System.IO.Path.GetDirectoryName(ar_strmesg(1)) & "\" & strmesg.ToString).ToString.Length > 256 Then
                                    trvExplorer.SetFocusedNode(tempnode)
                                    trvExplorer.FocusedNode.SetValue(0, strOldObjName)
                                    trvExplorer.OptionsBehavior.Editable = True
                                    XtraMessageBox.Show(Message("A99"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                    Exit Sub
                                End If
                                If tempnode.GetDisplayText(1).Length = 10 Then 'Root Folder: a cabinet, named in DRAWER
                                    ' Cabinet names are compared in upper case with every other
                                    ' DRAWER row, so "bills" clashes with an existing "BILLS". A
                                    ' count above 0 rejects the rename and restores the old name.
                                    If objDB.cmdExecuteScalar("SELECT COUNT(*) FROM DRAWER WHERE FOLDERID <> '" & tempnode.GetDisplayText(1).ToString & "' AND UPPER(DRAWERNAME) = '" & Trim(tempnode.GetDisplayText(0).Replace("'", "''").ToUpper) & "'", False) > 0 Then 'False:=Docsvault 4.0 connection
                                        XtraMessageBox.Show(Message("A22") & tempnode.GetDisplayText(0) & " " & Message("A24"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                        trvExplorer.SetFocusedNode(tempnode)
                                        trvExplorer.FocusedNode.SetValue(0, strOldObjName)
                                        trvExplorer.OptionsBehavior.Editable = True
                                        Exit Sub
                                    End If
                                    trvExplorer.SetFocusedNode(tempnode)
                                    trvExplorer.FocusedNode.SetValue(0, Trim(strmesg))
                                    trvExplorer.OptionsBehavior.Editable = False
                                    trvExplorer.Columns(1).OptionsColumn.AllowEdit = False
                                    trvExplorer.Columns(0).OptionsColumn.AllowEdit = False
                                    trvExplorer.OptionsSelection.InvertSelection = True
                                    ' FOLDERSTRUCTURE is written first and blnApplied is set
                                    ' straight after. If the DRAWER update then fails, the catch
                                    ' leaves the new name on the node, matching what was saved.
                                    ' blnRename is cleared only after both writes succeed.
                                    objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FolderName ='" & Trim(strmesg.Replace("'", "''")) & "', FOLDERACCESSEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy HH:mm:ss") & "' where FOLDERID='" & tempnode.GetDisplayText(1).ToString & "'", Nothing, Nothing)
                                    blnApplied = True
                                    objDB.cmdExecuteNonQuery("UPDATE DRAWER SET DRAWERNAME = @NAME WHERE FOLDERID = @FID", New ArrayList({"NAME", "FID"}), New ArrayList({Trim(strmesg), tempnode.GetDisplayText(1)}))
                                    blnRename = False

                                Else ' if child of root folder

                                    ' Column 1 of a child ends with its own 10-character id after
                                    ' the last backslash, and the 10 characters before that
                                    ' backslash are the parent's id. Example: for
                                    ' "AAAAAAAAAA\BBBBBBBBBB", LastIndexOf returns 10, so the
                                    ' parent id is "AAAAAAAAAA", and GetFileName below returns
                                    ' "BBBBBBBBBB".
                                    folderid = tempnode.GetDisplayText(1).Substring(tempnode.GetDisplayText(1).LastIndexOf("\") - 10, 10)
                                    ' Duplicates are looked for only among non-deleted folders
                                    ' under the same parent, ignoring case and leaving out the
                                    ' folder itself.
                                    If objDB.cmdExecuteScalar("Select count(*) from FOLDERSTRUCTURE where FOLDERHEADER='" & folderid.ToString & "' and UPPER(FOLDERNAME) ='" & Trim(tempnode.GetDisplayText(0).Replace("'", "''").ToUpper) & "' AND FOLDERDELETEFLAG ='N' and Folderid <> '" & System.IO.Path.GetFileName(tempnode.GetDisplayText(1)) & "'", False) > 0 Then 'False:=Docsvault 4.0 connection
                                        XtraMessageBox.Show(Message("A23") & " " & tempnode.GetDisplayText(0) & " " & Message("A24"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                        trvExplorer.SetFocusedNode(tempnode)
                                        trvExplorer.FocusedNode.SetValue(0, Trim(strmesg))
                                        trvExplorer.OptionsBehavior.Editable = True
                                        If blnthumbnail <> True Then
                                            CType(objMain.gvActiveView, GridView).OptionsSelection.InvertSelection = True
                                        End If
                                        Exit Sub
                                    End If
                                    objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FolderName ='" & Trim(strmesg.Replace("'", "''")) & "', FOLDERACCESSEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy HH:mm:ss") & "'  where FOLDERID='" & System.IO.Path.GetFileName(tempnode.GetDisplayText(1)) & "'", Nothing, Nothing)
                                    blnApplied = True
                                    blnRename = False
                                End If

                                ' Open tabs are brought in line with the rename. A tab showing
                                ' this folder takes the new caption. For a tab on the vault root
                                ' or the parent folder, the Name cell in gvActiveView is updated
                                ' on rows whose Path equals the node's column 1.
                                For i = 0 To tcmain.TabPages.Count - 1
                                    ' Rename tab Name              
                                    If tcmain.TabPages.Item(i).Tag = tempnode.GetDisplayText(1) Then
                                        tcmain.TabPages.Item(i).Text = strmesg
                                    End If


                                    If tcmain.TabPages.Item(i).Tag = System.IO.Path.GetDirectoryName(tempnode.GetDisplayText(0)) Then
                                        EditHashTable(System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(tempnode.GetDisplayText(0))), True)
                                    End If

                                    ' Rename tab Path
                                    If tcmain.TabPages.Item(i).Tag = "DV" Or tcmain.TabPages.Item(i).Tag = System.IO.Path.GetDirectoryName(tempnode.GetDisplayText(1)) Then
                                        For j = 0 To gvActiveView.RowCount - 1
                                            If Not IsDBNull(gvActiveView.GetRowCellValue(j, "Path")) Then
                                                If gvActiveView.GetRowCellValue(j, "Path") = tempnode.GetDisplayText(1) Then
                                                    gvActiveView.SetRowCellValue(j, "Name", Trim(strmesg))
                                                End If
                                            End If
                                        Next
                                    End If
                                Next

                                ' The parent folder's id, the file-name part of its column 1, goes
                                ' to EditHashTable, and focus then moves to preNode.
                                EditHashTable(System.IO.Path.GetFileName(trvExplorer.FocusedNode.ParentNode.Item(1).ToString), True)
                                trvExplorer.SetFocusedNode(preNode)
                            End If
                        ElseIf obj = "LC" Then
                            ' A local folder is renamed by moving its directory. If the move
                            ' throws, blnApplied is still False, so the catch puts the old name
                            ' back on the node.
                            Dim strOldpath, strNewPath As String
                            strOldpath = trvExplorer.FocusedNode.Item("Path")
                            strNewPath = System.IO.Path.GetDirectoryName(strOldpath) & "\" & strmesg
                            System.IO.Directory.Move(strOldpath, strNewPath)
                            blnApplied = True
                            trvExplorer.FocusedNode.Item("Path") = strNewPath
                            ' Every descendant's Path gets the new prefix, so nodes below the
                            ' renamed folder point into the moved directory.
                            RenameTreeListNodes(trvExplorer.FocusedNode, strOldpath, strNewPath)
                            For i = 0 To tcmain.TabPages.Count - 1
                                ' Tabs tagged with a leading "<", such as search tabs, are not
                                ' folder paths and are left alone. The tab on the renamed folder
                                ' gets the new caption and path. A tab below it keeps its caption
                                ' and has its path prefix swapped. Example: renaming C:\Docs\A to
                                ' C:\Docs\B turns a tab at C:\Docs\A\X into C:\Docs\B\X, while the
                                ' trailing "\" keeps a tab at C:\Docs\AB from matching.
                                If tcmain.TabPages.Item(i).Tag.ToString.StartsWith("<") = False Then
                                    If tcmain.TabPages.Item(i).Tag = strOldpath Then
                                        tcmain.TabPages.Item(i).Text = Trim(strmesg)
                                        tcmain.TabPages.Item(i).Tag = strNewPath
                                    Else
                                        If tcmain.TabPages.Item(i).Tag.ToString.StartsWith(strOldpath & "\") Then tcmain.TabPages.Item(i).Tag = Replace(tcmain.TabPages.Item(i).Tag, strOldpath, strNewPath)
                                    End If
                                End If
                            Next
                            trvExplorer.FocusedNode.SetValue(0, Trim(strmesg))
                        End If
                        ' Both branches end here with the tree's editing turned off, so neither
                        ' column changes again until editing is enabled once more.
                        trvExplorer.OptionsBehavior.Editable = False
                        trvExplorer.Columns(1).OptionsColumn.AllowEdit = False
                        trvExplorer.Columns(0).OptionsColumn.AllowEdit = False
                        trvExplorer.OptionsSelection.InvertSelection = True
                    End If
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            ' Only a failure before the new name was saved puts the old name back; after a save,
            ' the node keeps what was stored.
            If Not blnApplied Then tempnode.SetValue(0, strOldObjName)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    'Rename Treelist nodes
    Function RenameTreeListNodes(ByVal parentNode As TreeListNode, ByVal strOldPath As String, ByVal strNewPath As String)
        ' Walks the subtree depth first. Each child's Path has strOldPath replaced with
        ' strNewPath, and the walk then recurses into that child. A null node does nothing.
        Try
            If parentNode Is Nothing = False Then
                Dim childNode As TreeListNode
                For Each childNode In parentNode.Nodes
                    childNode.Item("Path") = Replace(childNode.Item("Path"), strOldPath, strNewPath)
                    RenameTreeListNodes(childNode, strOldPath, strNewPath)
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Opens a help page in the default browser through the shell. If the start fails, message A213
    ''' is shown and nothing is logged. The four handlers below follow the same pattern for other
    ''' pages.
    ''' </summary>
    Private Sub mnuMelranexonWeb_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuMelranexonWeb.ItemClick
        Try
            System.Diagnostics.Process.Start("http://www.vendor.example/redir/dvp/dv_on_web.html")
        Catch Ex As Exception
            XtraMessageBox.Show(Message("A213"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

    Private Sub mnuSupportOnline_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuSupportOnline.ItemClick
        Try
            System.Diagnostics.Process.Start("http://www.vendor.example/redir/dvp/support.html")
        Catch Ex As Exception
            XtraMessageBox.Show(Message("A213"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

    Private Sub mnuStartedTutorial_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuStartedTutorial.ItemClick
        Try
            System.Diagnostics.Process.Start("http://www.vendor.example/redir/dvp/tutorials.html")
        Catch Ex As Exception
            XtraMessageBox.Show(Message("A213"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

    Private Sub mnuReportBug_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuReportBug.ItemClick
        Try
            System.Diagnostics.Process.Start("http://www.vendor.example/redir/dvp/bugs.html")
        Catch Ex As Exception
            XtraMessageBox.Show(Message("A213"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

    Private Sub mnuSuggestAFeature_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuSuggestAFeature.ItemClick
        Try
            System.Diagnostics.Process.Start("http://www.vendor.example/redir/dvp/suggs.html")
        Catch Ex As Exception
            XtraMessageBox.Show(Message("A213"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the About form modally. Once the dialog closes, the form is disposed and the field
    ''' cleared, so each click builds a new form. If the field already holds a form, that form is
    ''' activated instead of a second one being opened.
    ''' </summary>
    Private Sub mnuAbout_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuAbout.ItemClick, popAbout.ItemClick
        Try
            If about Is Nothing Then
                about = New frmAbout
                about.ShowDialog()
                about.Dispose()
                about = Nothing
            Else
                about.Activate()
            End If
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            If Show_Error = True Then MsgBox(Ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same confirm-and-hide sequence, for the notes panel and its ShowNote value.
    ''' </summary>
    Private Sub cmdDocumentNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDocumentNotes.Click
        Try
            If XtraMessageBox.Show(Message("A134"), strDVTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.OK Then
                mnuChkNote.Checked = False
                pnlNotes.Visible = False
                editXml("ShowNote", "False", False)
                SetRightPanel()
            End If
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            If Show_Error = True Then MsgBox(Ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the image preview after confirmation and stores ShowImage as False. Unlike the other
    ''' panel buttons, it does not call SetRightPanel.
    ''' </summary>
    Private Sub cmdImageClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImageClose.Click
        Try
            If XtraMessageBox.Show(Message("A144"), strDVTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.OK Then
                mnuImagePreview.Checked = False
                pnlPicture.Visible = False
                editXml("ShowImage", "False", False)
            End If
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            If Show_Error = True Then MsgBox(Ex.ToString)
        End Try
    End Sub

#End Region

End Class
End Namespace
