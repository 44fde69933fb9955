' Handles the main form's folder search, tab switching and tooltip events. Search text from the
' search box becomes a SQL LIKE pattern and goes to FillTreeSearch. FillTreeSearch runs the
' FolderSearch procedure, merges the returned security rows into the shared dsSecurityRight and
' fills TrvTop with the files the user may list. While those results show, TrvTop replaces
' trvExplorer. The tab handlers move one grid control between child pages and re-filter dsMaster,
' or reload the info tabs for the focused explorer node.
Imports System.IO
Imports GALBERIO.ModMain
Imports ZenvaVan.Language
Imports OpenDialog.ModuleFn

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The grid moves only when the newly selected page is empty and the previous page holds a
    ''' GridControl as its first control. The folder header id is the ten characters after the last
    ''' backslash of the focused node's Path; for example, "DV\F000000012" gives "F000000012". Fewer
    ''' than ten characters there makes Substring throw.
    ''' </summary>
    Private Sub tcChild_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tcChild.SelectedPageChanged
        Dim new_dv As DataView
        If e.Page.Controls.Count = 0 AndAlso e.PrevPage.Controls(0).GetType().ToString() = "DevExpress.XtraGrid.GridControl" Then
            If e.Page.Text = "All" Then
                e.Page.Controls.Add(e.PrevPage.Controls(0))
                ' The "All" page shows every row of the focused folder plus rows whose
                ' FOLDERHEADERID is empty.
                new_dv = New DataView(dsMaster.Tables(0), "FOLDERHEADERID ='" & trvExplorer.FocusedNode("Path").ToString().Substring(trvExplorer.FocusedNode("Path").ToString().LastIndexOf("\") + 1, 10) & "' or FOLDERHEADERID = ''", "", DataViewRowState.CurrentRows)
                Dim gridctrl As DevExpress.XtraGrid.GridControl = CType(e.Page.Controls(0), DevExpress.XtraGrid.GridControl)
                gridctrl.DataSource = new_dv
            Else
                e.Page.Controls.Add(e.PrevPage.Controls(0))
                new_dv = New DataView(dsMaster.Tables(0))
                ' Quotes in the page text are doubled so the filter literal stays valid. AND binds
                ' tighter than OR here, so rows with an empty FOLDERHEADERID pass whatever their
                ' section.
                new_dv.RowFilter = "SectionName ='" & e.Page.Text.Replace("'", "''") & "' AND FOLDERHEADERID ='" & trvExplorer.FocusedNode("Path").ToString().Substring(trvExplorer.FocusedNode("Path").ToString().LastIndexOf("\") + 1, 10) & "' or FOLDERHEADERID = ''"
                Dim gridctrl As DevExpress.XtraGrid.GridControl = CType(e.Page.Controls(0), DevExpress.XtraGrid.GridControl)
                gridctrl.DataSource = new_dv
            End If
        End If
    End Sub

    ''' <summary>
    ''' The search box uses button 0 to search and button 1 to clear. Pressing any button other than
    ''' button 0 closes the search tree.
    ''' </summary>
    Private Sub MruEdit1_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles mruSrchFldr.ButtonClick

        Dim Searchstring As String

        Try

            If e.Button Is mruSrchFldr.Properties.Buttons(0) Then

                ' "Folder Search" is placeholder text, so it is treated like empty input and
                ' starts no search.
                If mruSrchFldr.Text.Trim() <> "" And mruSrchFldr.Text <> "Folder Search" Then

                    If Checkstring(mruSrchFldr.Text.Trim(), "!&|^:'{}[()-+") Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(MainModule.objMain, Message("A140") & "' + - & | ! () {} [] ^ ~ ? : ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    Else

                        ' Wildcards are mapped to SQL LIKE syntax. "*.*" matches everything as
                        ' "%", "rep*" becomes "rep%", and plain "rep" becomes the contains pattern
                        ' "%rep%".
                        If mruSrchFldr.Text.Trim() = "*.*" Then
                            Searchstring = "%"
                        ElseIf mruSrchFldr.Text.Trim().Contains("*") Then
                            Searchstring = mruSrchFldr.Text.Trim().Replace("*", "%")
                        Else
                            Searchstring = "%" & mruSrchFldr.Text.Trim() & "%"
                        End If
                        ' "?" becomes LIKE's single-character wildcard, so "a?c*" ends as "a_c%".
                        Searchstring = Replace(Searchstring, "?", "_")

                    End If

                    ' Every page tagged "<New Tab>" is selected in turn, so when there are
                    ' several, the last one stays selected.
                    For Each p As DevExpress.XtraTab.XtraTabPage In Me.tcmain.TabPages
                        If p.Tag = "<New Tab>" Then
                            tcmain.SelectedTabPage = p
                        End If
                    Next

                    ' The result tree takes the explorer's place. DoEvents lets the visibility
                    ' change paint before the panel is resized.
                    FillTreeSearch(Searchstring)
                    TrvTop.Visible = True
                    trvExplorer.Visible = False
                    System.Windows.Forms.Application.DoEvents()
                    pnlTreeTop.Height = 500
                    mruSrchFldr.ClosePopup()

                    ' This swaps the search button for the clear button.
                    ' mruSrchFldr_EditValueChanged swaps them back as soon as the text is edited.
                    mruSrchFldr.Properties.Buttons(0).Tag = "Clear"
                    mruSrchFldr.Properties.Buttons(0).Visible = False
                    mruSrchFldr.Properties.Buttons(1).Visible = True
                End If

            Else 'If clear button is clicked
                CloseFolderSearchTree()
            End If


            ' The For bound is computed once, so Exit For is needed after the removal to stop
            ' indexing past the shortened list.
            For iSerachItem As Short = 0 To mruSrchFldr.Properties.Items.Count - 1
                If mruSrchFldr.Properties.Items(iSerachItem) = "Folder Search" Then
                    mruSrchFldr.Properties.Items.Remove("Folder Search")
                    Exit For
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
    ''' Any edit puts the box back into search mode. The Count check guards the indexing, which
    ''' assumes there are at least two buttons whenever any exist.
    ''' </summary>
    Private Sub mruSrchFldr_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mruSrchFldr.EditValueChanged

        Try
            If mruSrchFldr.Properties.Buttons.Count > 0 Then
                mruSrchFldr.Properties.Buttons(0).Visible = True
                mruSrchFldr.Properties.Buttons(0).Tag = "Search"
                mruSrchFldr.Properties.Buttons(1).Visible = False

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Only the Enter key (character 13) acts. Unlike the button click, plain text gets only a
    ''' trailing "%", so Enter does a prefix match ("rep" becomes "rep%") and sets the panel to 450
    ''' instead of 500.
    ''' </summary>
    Private Sub MruEdit1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mruSrchFldr.KeyPress

        Dim Searchstring As String = ""
        Try

            If Asc(e.KeyChar) = 13 Then
                ' A visible button 0 means the box is in search mode. Otherwise Enter works as the
                ' clear button.
                If mruSrchFldr.Properties.Buttons(0).Visible = True Then
                    If mruSrchFldr.Text.Trim() <> "" And mruSrchFldr.Text.Trim() <> "Folder Search" Then

                        If Checkstring(mruSrchFldr.Text.Trim(), "!&|^:'{}[()-+") Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(MainModule.objMain, Message("A140") & "' + - && || ! () {} [] ^ ~ ? : ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        Else

                            If mruSrchFldr.Text.Trim() = "*.*" Then
                                Searchstring = "%"
                            ElseIf mruSrchFldr.Text.Trim().Contains("*") Then
                                Searchstring = mruSrchFldr.Text.Trim().Replace("*", "%")
                            Else
                                Searchstring = mruSrchFldr.Text.Trim() & "%"
                            End If
                            Searchstring = Replace(Searchstring, "?", "_")
                        End If

                        For Each p As DevExpress.XtraTab.XtraTabPage In Me.tcmain.TabPages
                            If p.Tag = "<New Tab>" Then
                                tcmain.SelectedTabPage = p
                            End If
                        Next

                        FillTreeSearch(Searchstring)
                        TrvTop.Visible = True
                        trvExplorer.Visible = False
                        System.Windows.Forms.Application.DoEvents()
                        pnlTreeTop.Height = 450
                        mruSrchFldr.ClosePopup()


                        mruSrchFldr.Properties.Buttons(0).Tag = "Clear"
                        mruSrchFldr.Properties.Buttons(0).Visible = False
                        mruSrchFldr.Properties.Buttons(1).Visible = True

                    End If
                Else
                    CloseFolderSearchTree()
                End If
            End If


            For iSerachItem As Short = 0 To mruSrchFldr.Properties.Items.Count - 1
                If mruSrchFldr.Properties.Items(iSerachItem) = "Folder Search" Then
                    mruSrchFldr.Properties.Items.Remove("Folder Search")
                    Exit For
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
    ''' The procedure parameters are passed as parallel lists: names, values, a flag of 1 for each,
    ''' SQL types and sizes. The search pattern is sized to its own length and the user id to six
    ''' characters.
    ''' </summary>
    Private Sub FillTreeSearch(ByVal strsearchtxt As String)
        Dim new_row As DevExpress.XtraTreeList.Nodes.TreeListNode

        Dim arlVal As New ArrayList()
        Dim arlVal1 As New ArrayList()
        Dim arlVal2 As New ArrayList()
        Dim colname As New ArrayList()
        Dim arlSEID As New ArrayList()
        Dim arlcoltype As New ArrayList()
        Dim arlcolszise As New ArrayList()

        Try
            Dim strSearch As String = strsearchtxt

            arlVal.Add("SrchQuery")
            arlVal1.Add(strSearch)
            arlVal2.Add(1)
            arlcoltype.Add(SqlDbType.NVarChar)
            arlcolszise.Add(strSearch.Length)
            arlVal.Add("UID")
            arlVal1.Add(strUserId)
            arlVal2.Add(1)
            arlcoltype.Add(SqlDbType.Char)
            arlcolszise.Add(6)

            Dim ds As DataSet = objDB.storeProcedureDataset("FolderSearch", arlVal, arlVal1, Nothing, arlVal2, arlcoltype, arlcolszise)

            ' Both a file table and a security table are needed. With fewer tables, the existing
            ' tree is left untouched.
            If ds Is Nothing OrElse ds.Tables.Count < 2 Then

                Exit Sub
            End If

            Dim DtSrcRights As New DataTable
            ' Tables are named by whether they have an FFID column, not by position, so the
            ' procedure may return them in either order.
            If ds.Tables.Count > 0 Then
                If ds.Tables(0).Columns.Contains("FFID") Then
                    ds.Tables(0).TableName = "File"
                Else
                    ds.Tables(0).TableName = "Security"
                End If

                If ds.Tables.Count > 1 Then
                    If ds.Tables(1).Columns.Contains("FFID") Then
                        ds.Tables(1).TableName = "File"
                    Else
                        ds.Tables(1).TableName = "Security"
                    End If
                End If

                DtSrcRights = ds.Tables("Security")
            End If

            ' dsSecurityRight is shared with other code. The first search seeds it with the
            ' returned rights.
            If dsSecurityRight Is Nothing Then
                dsSecurityRight = New DataSet
                dsSecurityRight.Merge(DtSrcRights)
            End If

            ' Each returned right replaces any matching cached row, which is deleted here and
            ' re-added by the merge below, so rows are refreshed rather than stacked.
            For iRight As Integer = 0 To DtSrcRights.Rows.Count - 1
                Dim drr As DataRow() = dsSecurityRight.Tables(0).Select("SecurityID='" & DtSrcRights.Rows(iRight).Item("SecurityID") & " ' and Userid='" & DtSrcRights.Rows(iRight).Item("Userid") & "'")
                If drr.Length > 0 Then
                    drr(0).Delete()
                End If
            Next
            ' AcceptChanges removes the deleted rows for good before the merge, so Merge cannot
            ' bring them back as deleted rows.
            dsSecurityRight.Tables(0).AcceptChanges()
            dsSecurityRight.Merge(DtSrcRights)

            ' BeginUnboundLoad and EndUnboundLoad batch the node additions into one tree refresh.
            objMain.TrvTop.ClearNodes()
            objMain.TrvTop.BeginUnboundLoad()

            Dim j As Integer
            For j = 0 To ds.Tables("File").Rows.Count - 1

                ' arlSEID caches the security ids already granted the LIST right, so each granted
                ' id is checked once. Denied ids are not cached and are checked again on every row
                ' that carries them.
                If arlSEID.Contains(ds.Tables("File").Rows(j).Item("SEID")) = False Then

                    Dim DrSrcRights As DataRow() = DtSrcRights.Select("securityid='" & ds.Tables("File").Rows(j).Item("SEID") & "'")
                    If FileFolderRight(ds.Tables("File").Rows(j).Item("SEID"), ds.Tables("File").Rows(j).Item("OWNERID"), MainModule.RIGHT.LIST, Nothing, DrSrcRights) = True Then
                        arlSEID.Add(ds.Tables("File").Rows(j).Item("SEID"))
                    Else
                        Continue For
                    End If

                End If

                ' stat is 0 when the file is not checked out, 1 when the current user checked it
                ' out, and 2 when someone else did. GetIconIDX uses it to pick the icon variant.
                Dim stat As Integer
                If ds.Tables("File").Rows(j).Item("CKOUT") Is DBNull.Value Then
                    stat = 0
                ElseIf strUserId = ds.Tables("File").Rows(j).Item("CKOUT") Then
                    stat = 1
                Else
                    stat = 2
                End If

                Dim Imgidx As Integer = GetIconIDX("AUM" & ds.Tables("File").Rows(j).Item("ICONID"), stat, False)

                new_row = objMain.TrvTop.AppendNode(New Object() {ds.Tables("File").Rows(j).Item("FNAME")}, -1, -1, -1, Imgidx)
                new_row.HasChildren = False 'Else it creates problems with subfolder creation

                ' FPath holds a flag and a path joined by ">". "True>C:\Docs\a.txt" gives the node
                ' Fpath "C:\Docs" and Tag "True". A path without a backslash is kept whole, and a
                ' "False" flag leaves Fpath, FolID and Tag unset.
                Dim strFpath As String = ds.Tables("File").Rows(j).Item("FPath")
                Dim colorarr As String() = strFpath.Split(">")

                If colorarr(0) = "False" Then
                Else
                    new_row.Item("Fpath") = colorarr(1).ToString.Substring(0, IIf(colorarr(1).ToString.LastIndexOf("\") = -1, colorarr(1).ToString.Length, colorarr(1).ToString.LastIndexOf("\")))

                    new_row.Item("FolID") = (ds.Tables("File").Rows(j).Item("FFID"))
                    new_row.Tag = colorarr(0)
                End If

            Next

            objMain.TrvTop.EndUnboundLoad()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try


    End Sub


    ''' <summary>
    ''' For tree controls, the tooltip shows the Fpath column that FillTreeSearch fills, and only
    ''' for the hit type compared below.
    ''' </summary>
    Private Sub ToolTipController1_GetActiveObjectInfo(ByVal sender As System.Object, ByVal e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipTreeTop.GetActiveObjectInfo
        Try


            If TypeOf e.SelectedControl Is DevExpress.XtraTreeList.TreeList Then

                Dim targrtTree As DevExpress.XtraTreeList.TreeList = CType(e.SelectedControl, DevExpress.XtraTreeList.TreeList)
                Dim objHit As DevExpress.XtraTreeList.TreeListHitInfo
                objHit = targrtTree.CalcHitInfo(e.ControlMousePosition)
                If objHit.HitInfoType = 12 Then
                    Dim info As Object = New DevExpress.XtraTreeList.ViewInfo.TreeListCellToolTipInfo(objHit.Node, objHit.Column, Nothing)
                    Dim caption As String = objHit.Node.Item("Fpath")
                    e.Info = New DevExpress.Utils.ToolTipControlInfo(info, caption)

                End If

            ElseIf e.SelectedControl Is gdVersion Then


                Dim supTip As New DevExpress.Utils.SuperToolTip
                ' For the version grid, a thumbnail tooltip appears only over a THUMBNAIL cell,
                ' and a null thumbnail gives no tooltip.
                Dim myView As DevExpress.XtraGrid.Views.Grid.GridView = gdVersion.GetViewAt(e.ControlMousePosition)
                Dim objHit As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = myView.CalcHitInfo(e.ControlMousePosition)
                If (objHit.InRowCell AndAlso objHit.Column Is Me.gvVersion.Columns("THUMBNAIL")) Then

                    If gvVersion.GetRowCellValue(objHit.RowHandle, "THUMBNAIL") Is DBNull.Value Then
                        Exit Sub
                    End If

                    ' The tooltip's object key combines the hit-test name with the row handle, so
                    ' each row counts as a separate tooltip target and the image refreshes when
                    ' the mouse moves between rows.
                    Dim ctrlController As New DevExpress.Utils.ToolTipControlInfo(DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitTest.RowCell.ToString + objHit.RowHandle.ToString(), "Row Handle: " + objHit.RowHandle.ToString())
                    Dim ftilt As New DevExpress.Utils.ToolTipItem
                    ftilt.Image = DevExpress.XtraEditors.Controls.ByteImageConverter.FromByteArray(gvVersion.GetRowCellValue(objHit.RowHandle, "THUMBNAIL"))
                    supTip.Items.Add(ftilt)
                    ctrlController.SuperTip = supTip
                    e.Info = ctrlController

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
    ''' The template dialog opens only with the SETTEMPLATE application right. It is disposed
    ''' explicitly because a form shown with ShowDialog is not disposed when it closes.
    ''' </summary>
    Private Sub mnuFolderTemplates_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuFolderTemplates.ItemClick
        Try
            If Applicationright(APPRIGHT.SETTEMPLATE) = True Then
                Dim FrmPropTemplate As New frmFolderPropertyTemplate
                FrmPropTemplate.ShowDialog()
                FrmPropTemplate.Dispose()
            Else

                DevExpress.XtraEditors.XtraMessageBox.Show(MainModule.Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If


        End Try
    End Sub

    ''' <summary>
    ''' After a grid click, the info tabs load with an empty name. Otherwise the focused explorer
    ''' node decides: "DV" clears the bottom tabs, a path with a backslash passes only its last
    ''' segment, and any other path passes whole.
    ''' </summary>
    Private Sub TabInfo_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles TabInfo.SelectedPageChanged
        Try

            If blnClickOnGrid Then
                TabInformation(e.Page.Name, "")
            Else

                If trvExplorer.FocusedNode("Path") = "DV" Then
                    ClearBottomTabs()
                ElseIf trvExplorer.FocusedNode("Path").ToString().Contains("\") Then
                    TabInformation(e.Page.Name, System.IO.Path.GetFileName(trvExplorer.FocusedNode("Path").ToString()))
                Else
                    TabInformation(e.Page.Name, trvExplorer.FocusedNode("Path").ToString())
                End If

            End If
            ' Columns.Count is used as a Boolean, so any nonzero count makes VERSIONNOTE read-only
            ' again after each reload. VERSIONNOTE is assumed to exist whenever the grid has
            ' columns.
            If gvVersion.Columns.Count Then gvVersion.Columns("VERSIONNOTE").OptionsColumn.AllowEdit = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If


        End Try
    End Sub
End Class
End Namespace
