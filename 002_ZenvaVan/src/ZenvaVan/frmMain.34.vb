' ShowRightPanelProfile refreshes the right-hand property panel, the preview picture, the page
' buttons and the status caption for the single row selected in the active grid view. It returns
' at once when the property panel is hidden, no explorer node is focused or there is no active
' view, and calls SetMainForm when the selection is not exactly one row. Rows under an explorer
' root tagged "DV", or rows in a tab tagged "<Search>", get the profile path: a LIST rights check,
' ShowProfile, page buttons and edit switches chosen by the ID. All other rows get the preview
' path, which shows a thumbnail and may build one and cache it in the row. Any exception is
' written to the log and shown only when show_error is set.
Imports DevExpress.XtraEditors
Imports GalbeRio.ModMain

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub ShowRightPanelProfile()

        Try

            If objMain.pnlProperty.Visible = False Then Exit Sub
            ' A null focused node must stop the method here, because both branches below read
            ' trvExplorer.FocusedNode.RootNode.Tag.
            If objMain.trvExplorer.FocusedNode Is Nothing Then Exit Sub

            If gvActiveView Is Nothing Then Exit Sub
            ' Zero or several selected rows skip all of this and go to SetMainForm at the final
            ' Else.
            If gvActiveView.SelectedRowsCount = 1 Then

                ' Any rename state ends when a row is shown here: the flag is cleared and the view
                ' becomes read-only before the panel is filled.
                blnRename = False

                gvActiveView.OptionsBehavior.Editable = False

                ' An ID of "DR" leaves after SetMainForm, so the page counter reset and the New
                ' call at the end of the Try do not run for it.
                If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "ID").ToString = "DR" Then

                    picNewTask.Enabled = False
                    SetMainForm()
                    Exit Sub

                Else
                    If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "ID").ToString.StartsWith("FD") Then picNewTask.Enabled = False
                End If

                ' When not in thumbnail mode, the view must be a GridView. Any other view makes
                ' the cast throw, and the Catch then logs the exception.
                If blnthumbnail = False Then CType(gvActiveView, DevExpress.XtraGrid.Views.Grid.GridView).OptionsSelection.InvertSelection = False

                If trvExplorer.FocusedNode.RootNode.Tag = "DV" OrElse tcmain.SelectedTabPage.Tag = "<Search>" Then

                    ' A Path that is DBNull or Nothing sends the row to SetMainForm instead of the
                    ' profile.
                    If IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "Path")) = False Then

                        If Not gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "Path") Is Nothing Then

                            Dim strName As String
                            Dim ary(), aryProfilePath() As String

                            ' The profile key is LinkTo when it is set. Otherwise it is the text
                            ' after the last backslash in Path, so "C:\a\FL12" gives "FL12". A
                            ' Path with no backslash is kept whole, because LastIndexOf returns
                            ' -1.
                            If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("LinkTo")) IsNot DBNull.Value Then
                                strName = gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "LinkTo").ToString
                            Else
                                strName = gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "Path").ToString
                                strName = strName.Substring(strName.LastIndexOf("\") + 1)
                            End If


                            ' This check reads SEID and OWNERID from the focused row handle, not
                            ' from the selected row. Without LIST rights the panel is reset
                            ' through SetMainForm.
                            If FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), MainModule.RIGHT.LIST) Then

                                ' Only keys beginning with "FL" or "FD" load a profile. Any other
                                ' key clears the profile lookup, the group caption, the notes, and
                                ' sets FileFolderId to "-1".
                                If strName.StartsWith("FL") OrElse strName.StartsWith("FD") Then

                                    cmdOpenFile.Visible = True

                                    If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("LinkTo")) IsNot DBNull.Value Then
                                        ary = GetPath(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("ID")), "N").Split(">")
                                        ' A linked row shows the profile of its LinkTo target, not
                                        ' its own.
                                        ShowProfile(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("LinkTo")))
                                    Else
                                        ShowProfile(strName)
                                    End If

                                    ' The page buttons appear only for names ending in .pdf, .tif
                                    ' or .tiff that also have a stored Thumbnail. TIFF names
                                    ' always show them. Each time they appear, Previous is
                                    ' disabled and Next is enabled, which places the viewer on the
                                    ' first page.
                                    If blnthumbnail = False Then
                                        If (gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "Name").ToString.ToLower.EndsWith(".pdf") Or gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "Name").ToString.ToLower.EndsWith(".tif") Or gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "Name").ToString.ToLower.EndsWith(".tiff")) And Not gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "Thumbnail") Is DBNull.Value Then

                                            If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "Name").ToString.ToLower.EndsWith(".pdf") Then

                                                ' An empty PageCount counts as one page. So ""
                                                ' becomes 1 and the buttons are hidden, while "3"
                                                ' shows them.
                                                If CInt(IIf(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "PageCount").ToString = "", 1, gvActiveView.GetRowCellValue(CInt(gvActiveView.GetSelectedRows(0).ToString), "PageCount"))) > 1 Then
                                                    pnlPrevNext.Visible = True
                                                    cmdPrevPg.Enabled = False
                                                    cmdPrevPg.Visible = True
                                                    cmdNextPg.Visible = True
                                                    cmdNextPg.Enabled = True
                                                Else
                                                    pnlPrevNext.Visible = False
                                                    cmdPrevPg.Visible = False
                                                    cmdNextPg.Visible = False
                                                End If
                                            Else
                                                pnlPrevNext.Visible = True
                                                cmdPrevPg.Enabled = False
                                                cmdPrevPg.Visible = True
                                                cmdNextPg.Visible = True
                                                cmdNextPg.Enabled = True
                                            End If
                                        Else
                                            pnlPrevNext.Visible = False
                                            cmdPrevPg.Visible = False
                                            cmdNextPg.Visible = False
                                        End If

                                    Else
                                        pnlPrevNext.Visible = False
                                        cmdPrevPg.Visible = False
                                        cmdNextPg.Visible = False
                                    End If

                                    ' For "FD" rows with blnSearchThread set, the bottom picture
                                    ' comes from imglstMain, indexed by the focused row's Icon
                                    ' value. The task menu is disabled either way.
                                    If strName.StartsWith("FD") Then
                                        If blnSearchThread Then
                                            pictbtmpanel.Image = objMain.imglstMain.Images(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Icon"))
                                        End If

                                        DisableTaskMenu()
                                    End If

                                Else

                                    ProfPropRightPanel.clear_lkpProfile()
                                    grpProfile.Text = "Profile"
                                    objMain.cmdEditProfile.Image = My.Resources.editProfile
                                    objMain.cmdEditProfile.ToolTip = "Edit Profile"
                                    ToolTipCtlProfile.SetToolTip(grpProfile, "Profile")
                                    DocNoteWindow.Notes = ""
                                    DocNoteWindow.FileFolderId = "-1"

                                End If

                                ' In the search tab, GetPath for the row ID is split on ">" and
                                ' element 1 goes into the status caption and hint. So "a>b>c"
                                ' shows "b".
                                If tcmain.SelectedTabPage.Tag = "<Search>" Then

                                    ' A negative handle leaves the method here, which also skips
                                    ' the page counter reset at the end.
                                    If gvActiveView.GetSelectedRows(0) < 0 Then Exit Sub
                                    aryProfilePath = GetPath(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("ID")), "N").Split(">")

                                    BarStaticblnk.Caption = "Docsvault\" & aryProfilePath(1)
                                    ToolTipControllerGrid.ShowHint(BarStaticblnk.Caption)
                                    BarStaticblnk.Hint = "Docsvault\" & aryProfilePath(1)
                                Else
                                    ' Outside the search tab, the status caption and hint are
                                    ' cleared.
                                    BarStaticblnk.Caption = ""
                                    BarStaticblnk.Hint = ""
                                End If

                            Else
                                SetMainForm()
                            End If
                        Else
                            SetMainForm()
                        End If
                    Else
                        SetMainForm()
                    End If
                    ' An ID longer than ten characters turns off note editing, profile editing and
                    ' new tasks, then resets the form. Shorter IDs turn editing back on, and they
                    ' allow new tasks only when the ID begins with "FL".
                    If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "ID").ToString.Length > 10 Then

                        DocNoteWindow.EnableEditButton = False
                        cmdEditProfile.Enabled = False
                        picNewTask.Enabled = False
                        SetMainForm()

                    Else

                        DocNoteWindow.EnableEditButton = True
                        cmdEditProfile.Enabled = True
                        If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "ID").ToString.StartsWith("FL") Then picNewTask.Enabled = True

                    End If

                Else

                    ' A Thumbnail already stored in the row is shown directly. This keeps
                    ' CreateThumbnail from running again for a row it has already filled.
                    If IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("Thumbnail"))) = False Then

                        pictbtmpanel.Image = ShowThumbnails(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("Thumbnail")))


                    ElseIf IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "Path")) = False AndAlso blnSearchThread = True Then


                        Dim iPageCount As Integer
                        Dim bytThumbnail As Byte()

                        ' A thumbnail is built from the file at Path only when blnSearchThread is
                        ' set. It uses the WT and HT sizes and returns the page count in
                        ' iPageCount.
                        bytThumbnail = CreateThumbnail(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "Path"), WT, HT, iPageCount, 1)

                        If bytThumbnail IsNot Nothing Then

                            pictbtmpanel.Image = ShowThumbnails(bytThumbnail)

                            ' The grid gives the data row of the selected row handle, so the
                            ' cached values land on that row however the grid is sorted or
                            ' filtered.
                            Dim DataRow As DataRow = gvActiveView.GetDataRow(gvActiveView.GetSelectedRows(0))
                            DataRow("Thumbnail") = bytThumbnail
                            ' PageCount is stored only for PDF paths. This lets the page button
                            ' checks elsewhere read it from the row later.
                            If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "Path").ToString.ToLower.EndsWith(".pdf") Then DataRow("PageCount") = iPageCount
                            ' AcceptChanges returns the row to Unchanged, so the cached bytes do
                            ' not show up as a pending edit of the row.
                            DataRow.AcceptChanges()

                        Else

                            ' When CreateThumbnail returns Nothing, a no-preview image is shown.
                            pictbtmpanel.Image = SetNoPreviewImage()

                        End If
                    Else

                        ' With no stored thumbnail, or no Path, or blnSearchThread not set, the
                        ' no-preview image is shown.
                        pictbtmpanel.Image = SetNoPreviewImage()

                    End If

                    ' Rows under an "LC" root that have a Thumbnail get the open button and the
                    ' same page button rules. Here the type is taken from the Path extension, and
                    ' the PDF page test uses Name.
                    If trvExplorer.FocusedNode.RootNode.Tag = "LC" Then

                        If IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("Thumbnail"))) = False Then
                            objMain.cmdOpenFile.Visible = True
                            Dim strExt As String = System.IO.Path.GetExtension(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "Path").ToString)
                            ' A file that is not PDF or TIFF hides the page panel and both page
                            ' buttons.
                            If strExt.ToLower.EndsWith(".pdf") Or strExt.ToLower.EndsWith(".tif") Or strExt.ToLower.EndsWith(".tiff") Then

                                If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "Name").ToString.ToLower.EndsWith(".pdf") Then

                                    If CInt(IIf(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "PageCount").ToString = "", 1, gvActiveView.GetRowCellValue(CInt(gvActiveView.GetSelectedRows(0).ToString), "PageCount"))) > 1 Then
                                        pnlPrevNext.Visible = True
                                        cmdPrevPg.Enabled = False
                                        cmdPrevPg.Visible = True
                                        cmdNextPg.Visible = True
                                        cmdNextPg.Enabled = True
                                    Else
                                        pnlPrevNext.Visible = False
                                        cmdPrevPg.Visible = False
                                        cmdNextPg.Visible = False
                                    End If
                                Else
                                    pnlPrevNext.Visible = True
                                    cmdPrevPg.Enabled = False
                                    cmdPrevPg.Visible = True
                                    cmdNextPg.Visible = True
                                    cmdNextPg.Enabled = True
                                End If
                            Else
                                objMain.pnlPrevNext.Visible = False
                                objMain.cmdPrevPg.Visible = False
                                objMain.cmdNextPg.Visible = False
                            End If

                        End If

                    End If

                End If

            Else

                SetMainForm()

            End If

            ' Every path that was not left early ends here: the page counter goes back to one and
            ' New is called on AxVSPDFEditmain.
            intNoOfPages = 1

            AxVSPDFEditmain.[New]()

        Catch ex As Exception

            ' The full exception text is always logged. It is shown in a message box only when
            ' show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try

    End Sub


    Private Sub lbDocuments_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub


End Class
End Namespace
