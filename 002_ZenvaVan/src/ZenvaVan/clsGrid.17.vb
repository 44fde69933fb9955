' Keeps the main form in step with the explorer's selection and its detail views. The selection
' handler serves both the grid view and the layout (thumbnail) view. It reads shared flags
' (blnSearchThread, blnClickOnGrid, blnthumbnail, blnWFImport) and the focused tree node's root
' tag to pick either the "DV" branch or the "WF" branch. The "DV" branch updates the profile
' panel, bottom tabs, note window and status bar. The "WF" branch either hands the focused row's
' edited file details to ProfPropWF or loads them back into the panel. Other handlers set up the
' columns of a search row's card detail view and of each view the grid registers, using the column
' chooser dataset and the stored width array.
Imports System.IO
Imports System.Drawing.Printing
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraLayout
Imports DevExpress.XtraGrid.Views.Layout
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class clsGrid

    ''' <summary>
    ''' Both views share this handler through Handles. It runs only when blnSearchThread and
    ''' blnClickOnGrid are both True. blnthumbnail decides whether gvExplorer or lvexplorer supplies
    ''' the selection, and the two branches mirror each other.
    ''' </summary>
    Private Sub gvExplorer_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles lvexplorer.SelectionChanged, gvExplorer.SelectionChanged
        Try


            Dim selectedrowscount As Integer

            If Not blnSearchThread Then
                Exit Sub
            End If

            If blnClickOnGrid = True Then


                ' If the focused row has no Name value, there is nothing to show, so the handler
                ' exits before it touches the tree nodes.
                If objMain.gvActiveView.GetFocusedRowCellValue("Name") Is Nothing Then
                    Exit Sub
                End If

                Dim nam As String

                ' A False blnthumbnail means the plain grid is in use, so gvExplorer is read.
                ' Otherwise the layout view lvexplorer is read.
                If blnthumbnail = False Then
                    If objMain.trvExplorer.FocusedNode.RootNode.Tag = "DV" Then

                        ' There are three cases. With one row selected, the profile and the
                        ' selected info tab are shown for it. With no row, SetMainForm resets the
                        ' form. With several rows, the profile, tabs and notes are cleared and
                        ' editing is turned off.
                        If gvExplorer.SelectedRowsCount = 1 Then

                            objMain.ShowRightPanelProfile()

                            ' The status bar shows "Flag: " plus the flag name of the first
                            ' selected row, or an empty caption when FLAGNAME is DBNull.
                            objMain.BarStaticblnk.Caption = IIf(Not IsDBNull(gvExplorer.GetRowCellValue(gvExplorer.GetSelectedRows(0), "FLAGNAME")) = True, "Flag: " & gvExplorer.GetRowCellValue(gvExplorer.GetSelectedRows(0), "FLAGNAME"), "")

                            ' dsInfo is emptied first, so TabInformation refills the currently
                            ' selected info tab starting from no tables.
                            objMain.dsInfo.Tables.Clear()
                            objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")
                            ''clearing the tabs when no document is selected or multiple document is selected
                            gvExplorer.MakeRowVisible(gvExplorer.FocusedRowHandle, True)
                        ElseIf gvExplorer.SelectedRowsCount = 0 Then
                            Call SetMainForm()
                            objMain.BarStaticblnk.Caption = ""

                        ElseIf gvExplorer.SelectedRowsCount > 1 Then

                            objMain.ClearBottomTabs()
                            objMain.ProfPropRightPanel.clear_lkpProfile()
                            objMain.ProfPropRightPanel.clear_PropGrid()
                            objMain.cmdEditProfile.Enabled = False
                            objMain.ProfPropRightPanel.AllowEdit = False
                            objMain.ProfPropRightPanel.Show_lkpProfile = False
                            objMain.grpProfile.Text = "Profile"
                            objMain.cmdEditProfile.Image = My.Resources.editProfile
                            objMain.cmdEditProfile.ToolTip = "Edit Profile"
                            objMain.ToolTipCtlProfile.SetToolTip(objMain.grpProfile, "Profile")
                            objMain.dsInfo.Tables.Clear()
                            objMain.cmdsaveprof.Visible = False
                            objMain.cmdcancelprof.Visible = False
                            objMain.DocNoteWindow.EnableEditButton = False
                            objMain.DocNoteWindow.Notes = ""
                            ' A FileFolderId of -1, together with the empty notes and the disabled
                            ' edit button, leaves the note window tied to no document while
                            ' several rows are selected.
                            objMain.DocNoteWindow.FileFolderId = -1

                            objMain.BarStaticblnk.Caption = ""

                        End If
                    End If

                    If gvExplorer IsNot Nothing Then
                        ' nam is read from row handle 0, not from the selection. selectedrowscount
                        ' is kept for the status text and the workflow logic that follows.
                        nam = gvExplorer.GetRowCellValue(0, gvExplorer.Columns("Name"))
                        selectedrowscount = gvExplorer.SelectedRowsCount
                    End If

                Else
                    If objMain.trvExplorer.FocusedNode.RootNode.Tag = "DV" Then


                        If lvexplorer.SelectedRowsCount = 1 Then

                            objMain.ShowRightPanelProfile() ' right panel shows now

                            objMain.BarStaticblnk.Caption = IIf(Not IsDBNull(lvexplorer.GetRowCellValue(lvexplorer.GetSelectedRows(0), "FLAGNAME")) = True, "Flag: " & lvexplorer.GetRowCellValue(lvexplorer.GetSelectedRows(0), "FLAGNAME"), "")
                            objMain.dsInfo.Tables.Clear()
                            objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")

                            ''clearing the tabs when no document is selected or multiple document is selected
                        ElseIf lvexplorer.SelectedRowsCount = 0 Then
                            Call SetMainForm()
                            objMain.BarStaticblnk.Caption = ""

                        ElseIf lvexplorer.SelectedRowsCount > 1 Then
                            objMain.ClearBottomTabs()
                            objMain.cmdEditProfile.Enabled = False
                            objMain.ProfPropRightPanel.clear_lkpProfile()
                            objMain.ProfPropRightPanel.clear_PropGrid()
                            objMain.ProfPropRightPanel.AllowEdit = False
                            objMain.ProfPropRightPanel.Show_lkpProfile = False
                            objMain.cmdEditProfile.Image = My.Resources.editProfile
                            objMain.cmdEditProfile.ToolTip = "Edit Profile"
                            objMain.grpProfile.Text = "Profile"
                            objMain.ToolTipCtlProfile.SetToolTip(objMain.grpProfile, "Profile")
                            objMain.dsInfo.Tables.Clear()
                            objMain.cmdsaveprof.Visible = False
                            objMain.cmdcancelprof.Visible = False
                            objMain.DocNoteWindow.EnableEditButton = False
                            objMain.DocNoteWindow.Notes = ""
                            objMain.DocNoteWindow.FileFolderId = -1
                            objMain.BarStaticblnk.Caption = ""

                        End If

                    End If

                    If lvexplorer IsNot Nothing Then

                        ' The layout view's column is passed as its GridColumn base type, which
                        ' GetRowCellValue accepts.
                        nam = lvexplorer.GetRowCellValue(0, CType(lvexplorer.Columns("Name"), DevExpress.XtraGrid.Columns.GridColumn))
                        selectedrowscount = lvexplorer.SelectedRowsCount

                    End If


                End If
                ' For example, three selected rows give "3 Objects Selected". If neither view is
                ' set, the count stays 0.
                objMain.BarStaticLeftPane.Caption = selectedrowscount & " Objects Selected"

                ' This applies inside the "WF" tree, but not when the "WF" root node itself is
                ' focused.
                If objMain.trvExplorer.FocusedNode.RootNode.Tag = "WF" And objMain.trvExplorer.FocusedNode.Tag <> "WF" Then

                    ' With no selection and no import running, the focused row's edited details
                    ' are passed to ProfPropWF, and the workflow panel is then cleared and
                    ' disabled. Otherwise the panel is enabled and filled from the focused row.
                    If selectedrowscount = 0 AndAlso blnWFImport = False Then
                        If objMain.gvActiveView.GetRowCellValue(gvExplorer.FocusedRowHandle, "Name") IsNot Nothing Then
                            ' The ".." row is excluded, so no details are set for it.
                            If objMain.gvActiveView.GetRowCellValue(gvExplorer.FocusedRowHandle, "Name") <> ".." Then
                                Dim strPath As String = objMain.gvActiveView.GetRowCellValue(gvExplorer.FocusedRowHandle, "Path")
                                Dim strName As String
                                Dim strPathTo As String
                                ' The target folder is the directory part of the filing location
                                ' path when it contains a backslash. For example, "A\B\C" gives
                                ' "A\B". A path without a backslash is used whole.
                                If Me.objMain.trvFillingLoc.FocusedNode("Path").ToString().Contains("\") = True Then
                                    strPathTo = System.IO.Path.GetDirectoryName(objMain.trvFillingLoc.FocusedNode("Path"))

                                Else
                                    strPathTo = objMain.trvFillingLoc.FocusedNode("Path")

                                End If

                                ' The file name comes from txtflnmwf unless that box is blank
                                ' after trimming, in which case the row's Name is used.
                                If objMain.txtflnmwf.Text.Trim = "" Then
                                    strName = objMain.gvActiveView.GetRowCellValue(gvExplorer.FocusedRowHandle, "Name")
                                Else
                                    strName = objMain.txtflnmwf.Text
                                End If


                                ' No details are passed when the target is the "DV" root itself.
                                If strPathTo <> "DV" Then
                                    objMain.ProfPropWF.setFiledetailsprofiledata(strPath, strName, strPathTo, objMain.lkpBatSection.EditValue, objMain.txtBatDesc.Text, "", ProfileProperties.OCRProf.NotdoOCRImport)
                                End If
                            End If
                        End If
                        objMain.pnlWFInfo.Enabled = False


                        'clearing the tabs when no document is selected for white folder

                        objMain.ProfPropWF.clear_lkpProfile()
                        objMain.ProfPropWF.clear_PropGrid()
                        objMain.lkpBatSection.Properties.DataSource = Nothing
                        objMain.lkpBatSection.Properties.Columns.Clear()
                        objMain.lkpBatSection.EditValue = ""

                        objMain.txtflnmwf.Text = ""
                        objMain.txtBatDesc.Text = ""
                        ' After clearing, the filing tree is refocused on the "DV" node.
                        setTreeFocusNode("DV")

                    Else
                        objMain.pnlWFInfo.Enabled = True


                        If gvExplorer.GetRowCellValue(gvExplorer.FocusedRowHandle, "Name") IsNot Nothing Then
                            If gvExplorer.GetRowCellValue(gvExplorer.FocusedRowHandle, "Name") <> ".." Then
                                Dim strPath As String = gvExplorer.GetRowCellValue(gvExplorer.FocusedRowHandle, "Path")
                                ' After this call, ProfPropWF supplies the Desc, FileName,
                                ' FolderPath, dtProp and Sectionid values read below.
                                objMain.ProfPropWF.getFileDetailsprofiledata(strPath)

                                objMain.txtBatDesc.Text = objMain.ProfPropWF.Desc
                                objMain.txtflnmwf.Text = objMain.ProfPropWF.FileName


                                ' When a folder path is known, the filing tree focuses it and the
                                ' property grid is bound to dtProp. Otherwise the tree falls back
                                ' to "DV" and the property grid is cleared.
                                If Not String.IsNullOrEmpty(objMain.ProfPropWF.FolderPath) Then
                                    setTreeFocusNode(objMain.ProfPropWF.FolderPath)
                                    objMain.ProfPropWF.gdProfile.DataSource = objMain.ProfPropWF.dtProp
                                Else
                                    setTreeFocusNode("DV")

                                    ''clearing the tabs condition for  white folder
                                    objMain.ProfPropWF.clear_PropGrid()

                                End If
                                ' Sections are loaded only for a real folder, neither empty nor
                                ' "DV", and this happens before the section id is assigned to the
                                ' lookup.
                                If Not objMain.ProfPropWF.FolderPath = "DV" AndAlso Not objMain.ProfPropWF.FolderPath = "" Then
                                    objMain.GetSection_Batch(objMain.ProfPropWF.FolderPath)
                                End If
                                objMain.lkpBatSection.EditValue = objMain.ProfPropWF.Sectionid

                            End If
                        End If
                    End If
                End If

                ' In the search tab with no selection, the focused row's Location is shown with a
                ' prefix. For example, "Cases\A" becomes "Melranex\Cases\A". A missing Location
                ' throws on ToString and ends up in the Catch.
                If selectedrowscount = 0 And objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                    Dim loc As String = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Location")).ToString()
                    objMain.BarStaticblnk.Caption = "Melranex\" & loc
                    objMain.BarStaticblnk.Hint = "Melranex\" & loc
                Else
                    objMain.BarStaticblnk.Hint = ""
                End If

                ' On the search tab, the total comes from the active view's RowCount at the moment
                ' the selection changes.
                If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                    objMain.barStaticTotal.Caption = "Total Objects: " & objMain.gvActiveView.RowCount
                End If
                ' In the "WF" tree, the apply-to-selected link is disabled when exactly one row is
                ' selected. It is enabled for zero rows or for several.
                If objMain.trvExplorer.FocusedNode.RootNode.Tag = "WF" Then
                    If objMain.gvActiveView.SelectedRowsCount = 1 Then
                        objMain.hypapplytoselectedwf.Enabled = False


                    Else
                        objMain.hypapplytoselectedwf.Enabled = True


                    End If
                End If
            End If

        Catch ex As Exception
            ' The exception is always written to the log. A message box is shown only when
            ' show_error is set.
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Overloads Sub gvExplorer_ColumnFilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvExplorer.ColumnFilterChanged
        Try


            ' A filter change alters the visible rows, so the status bar is recomputed through
            ' StatusbarDisplay.
            StatusbarDisplay()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Overloads Sub gvExplorer_MasterRowExpanding(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.MasterRowCanExpandEventArgs) Handles gvExplorer.MasterRowExpanding

    End Sub
    Private Overloads Sub AddChildGrid()

    End Sub

    ''' <summary>
    ''' This acts only on the search tab. The level-0 detail of the expanded row is treated as a
    ''' CardView. Its ID columns, its first column and the hit column are hidden, and the remaining
    ''' columns get readable captions with the profile name shown first.
    ''' </summary>
    Private Overloads Sub gvExplorer_MasterRowExpanded(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomMasterRowEventArgs) Handles gvExplorer.MasterRowExpanded
        Try
            If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                'Use the GetDetailView method to access a Detail View
                Dim tmpView As DevExpress.XtraGrid.Views.Card.CardView = CType(gvExplorer.GetDetailView(e.RowHandle, 0), DevExpress.XtraGrid.Views.Card.CardView)
                ' A VisibleIndex of -1 hides a column, while its data stays in the card's source.
                tmpView.Columns(0).VisibleIndex = -1
                tmpView.Columns("PROPERTYID").VisibleIndex = -1
                tmpView.Columns("PROFILEID").VisibleIndex = -1
                tmpView.Columns("PROPERTYNAME").Caption = "Property Name"
                tmpView.Columns("PROPERTYVALUE").Caption = "Value"
                tmpView.Columns("HITPROPERTY").VisibleIndex = -1
                tmpView.Columns("PROFILENAME").VisibleIndex = 0
                tmpView.Columns("PROFILENAME").Caption = "Profile Name"

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' This runs for each view the grid registers. Row 0 of dsColumnChooser holds seven "1"/other
    ''' flags, in the order Description, Display Size, Created, Modified, Accessed, Version, Out By.
    ''' A "1" places the column at a fixed index and any other value hides it. For example, a flag
    ''' of "1" in cell 0 shows Description at index 2.
    ''' </summary>
    Private Overloads Sub gdExplorer_ViewRegistered(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.ViewOperationEventArgs) Handles gdExplorer.ViewRegistered
        Try
            childview = New DevExpress.XtraGrid.Views.Grid.GridView
            ' e.View is cast straight to GridView. A non-grid view or a missing column raises an
            ' exception that ends in the empty Catch, so nothing is logged.
            childview = DirectCast(e.View, DevExpress.XtraGrid.Views.Grid.GridView)
            childview.Columns("Description").VisibleIndex = IIf(dsColumnChooser.Tables(0).Rows(0)(0) = "1", 2, -1)
            childview.Columns("Display Size").VisibleIndex = IIf(dsColumnChooser.Tables(0).Rows(0)(1) = "1", 3, -1)
            childview.Columns("Created Date").VisibleIndex = IIf(dsColumnChooser.Tables(0).Rows(0)(2) = "1", 7, -1)
            childview.Columns("Modified Date").VisibleIndex = IIf(dsColumnChooser.Tables(0).Rows(0)(3) = "1", 6, -1)
            childview.Columns("Accessed Date").VisibleIndex = IIf(dsColumnChooser.Tables(0).Rows(0)(4) = "1", 8, -1)
            childview.Columns("Version").VisibleIndex = IIf(dsColumnChooser.Tables(0).Rows(0)(5) = "1", 4, -1)
            childview.Columns("Out By").VisibleIndex = IIf(dsColumnChooser.Tables(0).Rows(0)(6) = "1", 5, -1)
            childview.Columns("PageCount").Caption = "Pages"
            childview.Columns("PageCount").VisibleIndex = 6
            ' arrColumnWidth indices map as 0 Name, 1 Description, 2 Display Size, 3 Version, 4
            ' Out By, 5 Modified, 6 Created, 7 Accessed. The child view's widths follow the widths
            ' saved for the master grid.
            childview.Columns("Name").Width = arrColumnWidth(0)
            childview.Columns("Name").VisibleIndex = 2
            childview.Columns("Description").Width = arrColumnWidth(1)
            childview.Columns("Display Size").Width = arrColumnWidth(2)
            childview.Columns("Created Date").Width = arrColumnWidth(6)
            childview.Columns("Modified Date").Width = arrColumnWidth(5)
            childview.Columns("Accessed Date").Width = arrColumnWidth(7)
            childview.Columns("Version").Width = arrColumnWidth(3)
            childview.Columns("Out By").Width = arrColumnWidth(4)
            childview.Columns("PageCount").Caption = "Pages"
            childview.Columns("PageCount").Width = 50
            childview.Columns("PageCount").AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
            ' Icon is drawn through iconCombo but cannot be edited. It is placed first without a
            ' caption and takes the master grid's Icon width.
            childview.Columns("Icon").OptionsColumn.AllowEdit = True
            childview.Columns("Icon").ColumnEdit = iconCombo
            childview.Columns("Icon").OptionsColumn.AllowEdit = False
            childview.Columns("Icon").VisibleIndex = 0
            childview.Columns("Icon").OptionsColumn.ShowCaption = False
            childview.Columns("Icon").Width = gvExplorer.Columns("Icon").Width


            ' FLAGICON is drawn through imgFlagRepo, is read-only and cannot be resized. It sits
            ' at index 1, between Icon and Name, with the master grid's width.
            childview.Columns("FLAGICON").OptionsColumn.AllowEdit = True
            childview.Columns("FLAGICON").ColumnEdit = imgFlagRepo
            childview.Columns("FLAGICON").OptionsColumn.AllowEdit = False
            childview.Columns("FLAGICON").OptionsColumn.ShowCaption = False
            childview.Columns("FLAGICON").OptionsColumn.AllowSize = False
            childview.Columns("FLAGICON").VisibleIndex = 1
            childview.Columns("FLAGICON").Width = gvExplorer.Columns("FLAGICON").Width
            childview.Columns("Name").Width = arrColumnWidth(0)
            childview.Columns("Name").VisibleIndex = 2
            childview.Columns("Description").Width = arrColumnWidth(1)
            childview.Columns("Display Size").Width = arrColumnWidth(2)
            childview.Columns("Created Date").Width = arrColumnWidth(6)
            childview.Columns("Modified Date").Width = arrColumnWidth(5)
            childview.Columns("Accessed Date").Width = arrColumnWidth(7)
            childview.Columns("Version").Width = arrColumnWidth(3)
            childview.Columns("Out By").Width = arrColumnWidth(4)
            childview.Columns("PageCount").Caption = "Pages"
            childview.Columns("PageCount").Width = 50
            childview.Columns("PageCount").AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The event arguments are left untouched, so rows of the child view collapse as usual.
    ''' </summary>
    Private Sub childview_MasterRowCollapsing(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.MasterRowCanExpandEventArgs) Handles childview.MasterRowCollapsing
        ' Do nothing
    End Sub


End Class
End Namespace
