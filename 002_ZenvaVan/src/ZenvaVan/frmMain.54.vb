' Handles menu, toolbar and panel events for the main window: marking the active skin in the theme
' menu, building the export-location submenu, sorting the thumbnail view, copying workflow server
' property values into the workflow profile panel, opening a document in the PDF editor after a
' checkout check, applying profile data to selected workflow rows, locating a file's folder in the
' explorer tree, and opening options, refresh and new-item actions for the filing-location tree.
' The handlers share form state such as gvActiveView, trvExplorer, trvFillingLoc, tcmain and
' tcChild, so results depend on which tab, node and row are focused when an event fires. Each
' non-empty handler wraps its work in Try/Catch, writes the exception to WriteLog and shows it in
' a message box only when show_error is set. The new-item handler finishes by calling the refresh
' handler directly, so a new cabinet or folder shows up in the tree straight away.
#Region " Imports "

Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraPrinting

Imports DVPIPE = DVProIPC.ClientIPC
Imports System.IO
Imports Microsoft.Win32
Imports Microsoft.Office.Core
Imports DevExpress.Xpo.DB
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.XtraRichEdit.API.Native
Imports System.Linq


Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository


Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.BandedGrid.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Imports DevExpress.XtraVerticalGrid
Imports DevExpress.Data.Filtering

Imports GalbeRio.ModMain

Imports System.Drawing.Image
Imports System.Drawing
Imports System.Data
Imports System.Data.DataTable
Imports System.Data.DataRow
Imports System.Data.DataColumn
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid


#End Region
Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


#Region " Constructor "

#End Region

#Region " Declare Variables "

    ' Global options form variable

#End Region

#Region " Control_Events "
    ''' <summary>
    ''' Runs each time the theme submenu opens, so the skin that is active then is always the one
    ''' marked. In the first pass it takes a template font from a skin item that is not active. In
    ''' the second pass it sets Down and the font style on every item. For example, with three skins
    ''' and "Office" active, "Office" becomes pressed and bold and the other two become released and
    ''' regular.
    ''' </summary>
    Private Sub BarSubItemTheme_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles BarSubItemTheme.Popup
        Try
            Dim objBuffFont As Font
            ' The template is taken from an inactive item because the active item may still be
            ' bold from an earlier popup; copying from it would spread the bold style to the
            ' others.
            For Each link As BarItemLink In BarSubItemTheme.ItemLinks
                If link.Item.Caption <> DefaultLookAndFeel_Skins.LookAndFeel.ActiveSkinName Then
                    objBuffFont = DirectCast(link.Item, BarButtonItem).Appearance.Font
                    Exit For
                End If
            Next
            For Each link As BarItemLink In BarSubItemTheme.ItemLinks
                ' Only the item whose caption equals the active skin name is shown pressed, and
                ' every other item is released.
                DirectCast(link.Item, BarButtonItem).Down = (link.Item.Caption = DefaultLookAndFeel_Skins.LookAndFeel.ActiveSkinName)
                If link.Item.Caption = DefaultLookAndFeel_Skins.LookAndFeel.ActiveSkinName Then
                    ' A Font cannot be changed in place, so a new one is built from the template's
                    ' family and size with only the style switched.
                    Dim curFont As Font = New Font(objBuffFont.FontFamily, objBuffFont.Size, FontStyle.Bold)
                    DirectCast(link.Item, BarButtonItem).Appearance.Font = curFont
                Else
                    Dim curFont As Font = New Font(objBuffFont.FontFamily, objBuffFont.Size, FontStyle.Regular)
                    DirectCast(link.Item, BarButtonItem).Appearance.Font = curFont
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


#Region "Export Button Click Events"
    ''' <summary>
    ''' Pairs with the Popup handler, which adds the location items again every time the submenu
    ''' opens; Reset is called each time it closes.
    ''' </summary>
    Private Sub mnuSubExport_CloseUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSubExport.CloseUp
        Try
            mnuSubExport.Reset()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills the export submenu from strloc with numbered captions. Only the first five entries are
    ''' shown, because there are only five bar items, tbtnExportLoc1 to tbtnExportLoc5.
    ''' </summary>
    Private Sub mnuSubExport_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSubExport.Popup
        Try
            Dim j As Integer = 0
            Dim cnt As Integer = 0

            ' For example, a strloc of seven entries gives captions "1. <entry 0>" to "5. <entry
            ' 4>", and entries 5 and 6 are skipped.
            For j = 0 To strloc.Count - 1
                If j < 5 Then
                    cnt = j + 1
                    Me.barMain.Items("tbtnExportLoc" & cnt).Caption = cnt & ". " & strloc.Item(j)
                    mnuSubExport.AddItem(Me.barMain.Items("tbtnExportLoc" & cnt))
                End If


            Next
            Application.DoEvents()
            ' Link index 1 gets a group separator above it. With fewer than two links this throws,
            ' and the Catch below logs it.
            mnuSubExport.ItemLinks(1).BeginGroup = True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Acts only in thumbnail mode. It sorts the explorer grid's rows by Tag first and then by the
    ''' chosen column, so "Name" gives the sort string "Tag,Name". Header sorting is turned off so
    ''' the user cannot override this order, and sortString keeps the choice for later use.
    ''' </summary>
    Private Sub rpicmbSortBy_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rpicmbSortBy.SelectedIndexChanged
        Try
            If blnthumbnail = True Then
                Dim cmb As DevExpress.XtraEditors.ComboBoxEdit
                cmb = sender
                Dim layoutview As DevExpress.XtraGrid.Views.Layout.LayoutView
                ' The main tab control is checked first; the child tab control is used only when
                ' the selected main tab has no gdExplorer grid.
                If DirectCast(tcmain.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Controls("gdExplorer") IsNot Nothing Then
                    layoutview = DirectCast(DirectCast(tcmain.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).Views(0)
                    layoutview.OptionsCustomization.AllowSort = False
                    ' The sort is set on the DefaultView of the view's underlying table, not on
                    ' the DataView object passed to the layout view.
                    DirectCast(layoutview.DataSource, Data.DataView).Table.DefaultView.Sort = "Tag," & cmb.SelectedItem
                    sortString = cmb.SelectedItem
                ElseIf DirectCast(tcChild.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Controls("gdExplorer") IsNot Nothing Then
                    layoutview = DirectCast(DirectCast(tcChild.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).Views(0)
                    layoutview.OptionsCustomization.AllowSort = False
                    ' The child-tab grid may be bound to either a DataView or a DataTable, so both
                    ' are handled; the main-tab branch above assumes a DataView.
                    If TypeOf layoutview.DataSource Is DataView Then
                        DirectCast(layoutview.DataSource, Data.DataView).Table.DefaultView.Sort = "Tag," & cmb.SelectedItem
                    Else
                        DirectCast(layoutview.DataSource, DataTable).DefaultView.Sort = "Tag," & cmb.SelectedItem
                    End If

                    sortString = cmb.SelectedItem
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub



    Private Sub mruSrchFldr_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mruSrchFldr.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Copies every non-empty PROPERTYVALUE from dtProp_WFServer into the row of the workflow
    ''' panel's dtProp with the same PROPERTYID. Empty server values are skipped, so the panel keeps
    ''' its own value for those properties. For example, a server row (P1, "X") overwrites the value
    ''' of each dtProp row whose PROPERTYID is P1.
    ''' </summary>
    Private Sub ProfPropWF_ProfileChanged(ByVal value As Object) Handles ProfPropWF.ProfileChanged

        Try
            Dim strpropertyid As String = ""
            Dim strvalue As String = ""
            If dtProp_WFServer.Rows.Count > 0 Then
                For wf As Integer = 0 To dtProp_WFServer.Rows.Count - 1
                    strpropertyid = dtProp_WFServer.Rows(wf)("PROPERTYID")
                    strvalue = dtProp_WFServer.Rows(wf)("PROPERTYVALUE")
                    If strvalue <> "" Then
                        For x As Integer = 0 To objMain.ProfPropWF.dtProp.Rows.Count - 1
                            If objMain.ProfPropWF.dtProp.Rows(x)("PROPERTYID") = strpropertyid Then
                                objMain.ProfPropWF.dtProp.Rows(x)("PROPERTYVALUE") = strvalue
                                ' Each copied value is committed at once, so the panel's rows are
                                ' left unchanged rather than modified.
                                objMain.ProfPropWF.dtProp.AcceptChanges()
                            End If
                        Next
                    End If

                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#Region "Menu Clicks"

    ''' <summary>
    ''' Shows the wait cursor while clsFile.FileOpen runs. The default cursor is restored on both
    ''' the success path and the error path, so a failure does not leave the wait cursor showing.
    ''' </summary>
    Private Sub tbtnsubPDFView_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnsubPDFView.ItemClick
        Try

            WaitCursor()

            Dim notes As Boolean = False
            clsFile.FileOpen(notes, "", Nothing, False)
            DefaultCursorSB()
        Catch ex As Exception
            DefaultCursorSB()
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the focused document in the PDF editor. If another user has it checked out, message
    ''' A137 is shown and nothing opens. If the current user has it checked out, it opens straight
    ''' from the checkout path; otherwise it is checked out first.
    ''' </summary>
    Private Sub tbtnsubAdvanceEdit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnsubAdvanceEdit.ItemClick
        Try
            Dim blnischeckOut As Boolean = False

            If IsCheckOut(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")) Then
                If Not IsCheckoutByMe(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")) Then
                    XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    blnischeckOut = True
                End If
            End If


            ' GetPath returns a ">"-separated string, and a first part of "False" ends the action.
            ' Otherwise part 0 is the editor's first argument and part 1 is appended to
            ' strCheckoutFilePath. For example, "abc>\d\f.pdf" splits into "abc" and "\d\f.pdf".
            Dim strAdvEdit As String = GetPath(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID"), "N")
            If strAdvEdit.Split(">")(0) = "False" Then
                Exit Sub
            End If
            Dim arrAdvEdit() As String = strAdvEdit.Split(">")

            If blnischeckOut = True Then

                frmobjpdfeditor = New frmPdfEditor(arrAdvEdit(0), strCheckoutFilePath & arrAdvEdit(1), False, "")
                frmobjpdfeditor.ShowDialog()
                ' The notes are read back from the editor's notes window before it is disposed,
                ' which would otherwise lose them.
                DocNoteWindow.Notes = frmobjpdfeditor.DocNotesWindow.Notes
                frmobjpdfeditor.Dispose()
            Else
                ' Checkout expects a row with ID and Name, so a one-row table is built on the
                ' spot. Name is the text after the last backslash of part 1, for example "f.pdf".
                Dim dttemp As New DataTable
                dttemp.Columns.Add("ID")
                dttemp.Columns.Add("Name")
                Dim dr As DataRow
                dr = dttemp.NewRow
                dr("ID") = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")
                dr("Name") = arrAdvEdit(1).Substring(arrAdvEdit(1).LastIndexOf("\") + 1)
                Dim objCheckInOut As New clsCheckInCheckout(False, "", "")
                objCheckInOut.SetCheckoutParameter(False, False, False)
                If objCheckInOut.Checkout(dr) Then
                    ' The editor opens only when checkout succeeds and blnGlbCheckRights is set;
                    ' otherwise message A49 is shown.
                    If blnGlbCheckRights Then
                        frmobjpdfeditor = New frmPdfEditor(arrAdvEdit(0), strCheckoutFilePath & arrAdvEdit(1), False, "")
                        frmobjpdfeditor.ShowDialog()
                        DocNoteWindow.Notes = frmobjpdfeditor.DocNotesWindow.Notes
                        frmobjpdfeditor.Dispose()
                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        dr = Nothing
                        dttemp.Dispose()
                        objCheckInOut = Nothing
                    End If
                End If
                dr = Nothing
                dttemp.Dispose()
                objCheckInOut = Nothing
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Applies the batch section, description and filing location to every selected row. It runs
    ''' only when the explorer root tag is "WF" and more than one row is selected. Null names and
    ''' the ".." parent entry are skipped.
    ''' </summary>
    Private Sub hypapplytoselectedwf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles hypapplytoselectedwf.Click

        Try
            If trvExplorer.FocusedNode.RootNode.Tag = "WF" And gvActiveView.SelectedRowsCount > 1 Then
                For Each irow As Integer In gvActiveView.GetSelectedRows()
                    If gvActiveView.GetRowCellValue(irow, "Name") IsNot Nothing Then
                        If gvActiveView.GetRowCellValue(irow, "Name") <> ".." Then

                            Dim filename As String = ""
                            Dim nz As String = objMain.gvActiveView.GetRowCellValue(irow, "Path")
                            filename = ""
                            Dim fillocation As String = trvFillingLoc.FocusedNode.Item("Path")
                            ' The query is deferred, so it runs once for Count and again for the
                            ' For Each loop.
                            Dim results = From rows In ProfPropWF.dsFl_Prof.Tables("FileDetails")
                                Where nz = DirectCast(rows.Item("Path"), String)
                                Select rows
                            ' When several FileDetails rows share the path, the NAME of the last
                            ' one wins. With no match or an empty NAME, the name is the file part
                            ' of the path, for example "b.pdf" from "C:\a\b.pdf".
                            If results.Count > 0 Then
                                For Each row As DataRow In results
                                    filename = row.Item("NAME")
                                Next
                                If filename = "" Then filename = IO.Path.GetFileName(nz)
                            Else
                                filename = IO.Path.GetFileName(nz)
                            End If
                            ProfPropWF.setfiledetailsprofiledata(nz, filename, fillocation, lkpBatSection.EditValue, txtBatDesc.Text, "", ProfileProperties.OCRProf.NotdoOCRImport)
                            ' Rows tagged "b" are also passed to getAll_filesFolders. When the
                            ' explorer node's Notes is 1, the row's ID and Path are passed;
                            ' otherwise only its Path is passed.
                            If gvActiveView.GetRowCellValue(irow, "Tag").ToString = "b" Then
                                If trvExplorer.FocusedNode("Notes") = 1 Then
                                    getAll_filesFolders(gvActiveView.GetRowCellValue(irow, "ID"), True, True, gvActiveView.GetRowCellValue(irow, "Path"))
                                Else
                                    getAll_filesFolders(gvActiveView.GetRowCellValue(irow, "Path"), False, True, "")
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Finds the folder that holds the focused row's item in the explorer tree, opens it in a tab
    ''' and selects the item's row there.
    ''' </summary>
    Private Sub popgridOpenFileLoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popgridOpenFileLoc.ItemClick

        Try
            Dim fileApath As String = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Path"))
            Dim folder As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim parentfolder As String
            If fileApath <> "" Then
                ' The ten characters after the last backslash are read. An "FD" prefix marks a
                ' folder, which is its own target. An "FL" prefix marks a file, whose parent
                ' directory is the target. For example, "X\FL00000001" gives "X". Any other prefix
                ' leaves no target.
                If fileApath.Substring(fileApath.LastIndexOf("\") + 1, 10).StartsWith("FD") Then
                    parentfolder = fileApath
                ElseIf fileApath.Substring(fileApath.LastIndexOf("\") + 1, 10).StartsWith("FL") Then
                    parentfolder = IO.Path.GetDirectoryName(fileApath)
                Else
                    parentfolder = ""
                End If
                If parentfolder <> "" Then
                    folder = trvExplorer.FindNodeByFieldValue("Path", parentfolder)
                End If
            End If


            ' If the folder node is not loaded yet, the tree is expanded along the path. The first
            ' segment is looked up directly, and each later one as its parent node's path plus "\"
            ' plus the segment. Nodes with no children are filled as the loop goes. For example,
            ' "A\B\C" loads A and A\B, and then A\B\C can be found.
            If folder Is Nothing Then
                ' Any error while walking the path is swallowed, so folder just stays Nothing and
                ' the focusing steps below are skipped.
                Try
                    Dim arrpaths() As String = parentfolder.Split("\")
                    Dim ncount As Integer
                    Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode
                    For ncount = 0 To arrpaths.Length - 2
                        If ncount = 0 Then
                            node = trvExplorer.FindNodeByFieldValue("Path", arrpaths(ncount))
                        Else
                            node = trvExplorer.FindNodeByFieldValue("Path", node.Item("Path") & "\" & arrpaths(ncount))
                        End If
                        If node.FirstNode Is Nothing Then
                            clsTree.FillFolder(node)
                        End If

                    Next
                    folder = trvExplorer.FindNodeByFieldValue("Path", parentfolder)
                Catch ex As Exception
                End Try
            End If
            If folder IsNot Nothing Then

                trvExplorer.SetFocusedNode(folder)
                ' If no tab already shows this folder, the last tab of tcmain is used instead.
                If selectTabPage(parentfolder) = False Then
                    tcmain.SelectedTabPage = tcmain.TabPages(tcmain.TabPages.Count - 1)
                End If
                setModuleContext("Explorer")
                ' The grid is filled before the rows are scanned, because the matching row only
                ' exists after FillTabPage loads the folder.
                FillTabPage()
                gvActiveView.Focus()
                If fileApath <> "" Then
                    Dim i As Integer
                    For i = 0 To gvActiveView.RowCount - 1
                        ' DBNull paths are skipped before comparing, and the scan stops at the
                        ' first row whose Path matches. blnClickOnGrid is set before that row gets
                        ' focus.
                        If gvActiveView.GetRowCellValue(i, "Path") IsNot System.DBNull.Value Then
                            If gvActiveView.GetRowCellValue(i, "Path") = fileApath Then
                                blnClickOnGrid = True
                                gvActiveView.FocusedRowHandle = i
                                gvActiveView.SelectRow(i)
                                Exit For
                            End If
                        End If
                    Next
                End If

            End If

            ' Runs whether or not the folder was found, refreshing the menu state for whichever
            ' explorer node is focused.
            MenuOnKeyUp(trvExplorer.FocusedNode, "E")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' frmOpt is shared with other code. A new options form is shown only when none exists; it is
    ''' limited to email alerts, and after the dialog closes it is disposed and cleared so the next
    ''' click builds a fresh one. If one already exists, it is brought forward and restored instead.
    ''' </summary>
    Private Sub mnuEmailAlerts_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuEmailAlerts.ItemClick
        Try
            If frmOpt Is Nothing Then
                frmOpt = New frmOptions("General")
                frmOpt.ShowOnlyEmailAlerts()
                frmOpt.ShowDialog()
                frmOpt.Dispose()
                frmOpt = Nothing
            Else
                frmOpt.Activate()
                frmOpt.WindowState = FormWindowState.Normal
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes only when the focused filing-location node sits under a root tagged "DV".
    ''' EditHashTable gets the file-name part of the focused node's Path, and the current page text
    ''' is cleared.
    ''' </summary>
    Private Sub poprefresh_wftree_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles poprefresh_wftree.ItemClick
        Try
            If objMain.trvFillingLoc.FocusedNode.RootNode.Tag = "DV" Then
                RefreshTree(objMain.trvFillingLoc.FocusedNode.RootNode)
                EditHashTable(IO.Path.GetFileName(objMain.trvFillingLoc.FocusedNode("Path")), True)
                If blnthumbnail = True Then
                    blnThRefresh = True
                End If
                blnThRefresh = False
                TxtCurrpage = ""
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The first two characters of the focused node's Tag choose the action. "DV" needs the
    ''' CREATECABINETS application right and opens the cabinet wizard. "DR" and "FD" need the
    ''' NEWFOLDER right on the node and open the new-folder dialog for its Path. If the right is
    ''' missing, message A49 is shown. Any other prefix does nothing before the refresh.
    ''' </summary>
    Private Sub popnew_WFTree_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popnew_WFTree.ItemClick
        Try
            Dim objcabwizard As frmCabinetWizard
            If trvFillingLoc.FocusedNode.Tag.Substring(0, 2) = "DV" Then
                If Applicationright(APPRIGHT.CREATECABINETS) Then
                    objcabwizard = New frmCabinetWizard(True)
                    If objcabwizard.ShowDialog = Windows.Forms.DialogResult.OK Then

                    End If
                    objcabwizard.Dispose()
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            ElseIf trvFillingLoc.FocusedNode.Tag.substring(0, 2) = "DR" Then
                If FileFolderRight(trvFillingLoc.FocusedNode("SEID"), trvFillingLoc.FocusedNode("OWNERID"), RIGHT.NEWFOLDER, Nothing, Nothing) Then
                    Dim objnewfolder As New frmNewfolder(trvFillingLoc.FocusedNode("Path"), True)
                    objnewfolder.ShowDialog()
                    objnewfolder.Dispose()
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            ElseIf trvFillingLoc.FocusedNode.Tag.substring(0, 2) = "FD" Then
                ' A folder that no longer exists shows message A44. The Exit Sub also skips the
                ' refresh below.
                If Not IsFileFolderExist(trvFillingLoc.FocusedNode.Tag) Then
                    XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If FileFolderRight(trvFillingLoc.FocusedNode("SEID"), trvFillingLoc.FocusedNode("OWNERID"), RIGHT.NEWFOLDER, Nothing, Nothing) Then
                    Dim objnewfolder As New frmNewfolder(trvFillingLoc.FocusedNode("Path"), True)
                    objnewfolder.ShowDialog()
                    objnewfolder.Dispose()
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
            ' The refresh handler is reused with the same arguments, and it only acts when the
            ' focused node's root is tagged "DV".
            poprefresh_wftree_ItemClick(sender, e)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
