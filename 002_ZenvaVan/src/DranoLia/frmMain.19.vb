' Handles menu, popup, splitter and tree events on the main form that show, hide and arrange the
' right-side panels, sort the active grid, and open the search, burn-to-CD and scanner dialogs.
' Panel toggles save their state through editXml and then call SetRightPanel, which picks a
' docking layout from the profile, task and note menu check states. The status bar and toolbar
' each stay in step with their menu item through two handlers: the menu's CheckedChanged sets
' Visible, and the control's VisibleChanged writes the check state and the saved setting back.
' Context-menu handlers share blnRightClick, blnClickOnGrid and preNode with other form code, and
' several of them restore focus to preNode when they finish. Each handler catches exceptions, logs
' them with WriteLog, and shows them in a message box only when Show_Error is True.
Option Explicit On

Imports System.IO
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors

Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Menu Event"

    ''' <summary>
    ''' Shows or hides the notes panel to match the menu check and saves the choice under
    ''' "ShowNote". SetRightPanel runs after Visible changes because it reads the three check states
    ''' to re-dock the panels.
    ''' </summary>
    Private Sub mnuChkNote_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuChkNote.ItemClick
        Try
            If mnuChkNote.Checked = True Then
                pnlNotes.Visible = True
                editXml("ShowNote", "True", False)
            Else
                pnlNotes.Visible = False
                editXml("ShowNote", "False", False)
            End If
            SetRightPanel()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Chooses one of eight docking layouts from the Checked states of mnuChkProfile, mnuChkTask
    ''' and mnuChkNote. Panel Visible flags are set by the calling handlers, except pnlProfile,
    ''' which is set here. blnRedrawTh is True only while the layout changes, and the Finally block
    ''' clears it again so an exception cannot leave it set.
    ''' </summary>
    Public Sub SetRightPanel()
        Try
            blnRedrawTh = True
            ' All three are checked: property on top, task at the bottom, notes filling the
            ' middle, and profile on the right. In WinForms docking, the control at the front of
            ' the z-order is docked last, so BringToFront on the Fill panel lets it take only the
            ' space left by the others.
            If mnuChkProfile.Checked = True And mnuChkTask.Checked = True And mnuChkNote.Checked = True Then
                pnlNotes.BringToFront()
                pnlProperty.Dock = DockStyle.Top
                pnlTask.Dock = DockStyle.Bottom
                pnlNotes.Dock = DockStyle.Fill
                pnlProfile.Dock = DockStyle.Right
                pnlProfile.Visible = True
                blnRedrawTh = False
                SpcRight.Visible = True

            ElseIf mnuChkProfile.Checked = True And mnuChkTask.Checked = False And mnuChkNote.Checked = False Then
                pnlProperty.BringToFront()
                pnlProfile.Dock = DockStyle.Right
                pnlProfile.Visible = True
                pnlProperty.Dock = DockStyle.Fill
                blnRedrawTh = False
                SpcRight.Visible = True

            ElseIf mnuChkProfile.Checked = True And mnuChkTask.Checked = False And mnuChkNote.Checked = True Then
                pnlProperty.BringToFront()
                pnlProfile.Dock = DockStyle.Right
                pnlProfile.Visible = True
                pnlProperty.Dock = DockStyle.Fill
                pnlNotes.Dock = DockStyle.Bottom
                pnlNotes.Height = 125
                blnRedrawTh = False
                SpcRight.Visible = True

            ElseIf mnuChkProfile.Checked = True And mnuChkTask.Checked = True And mnuChkNote.Checked = False Then
                pnlProperty.BringToFront()
                pnlProfile.Dock = DockStyle.Right
                pnlProfile.Visible = True
                pnlProperty.Dock = DockStyle.Fill
                pnlTask.Dock = DockStyle.Bottom
                blnRedrawTh = False
                SpcRight.Visible = True

            ElseIf mnuChkProfile.Checked = False And mnuChkTask.Checked = True And mnuChkNote.Checked = False Then
                pnlTask.BringToFront()
                pnlProfile.Dock = DockStyle.Right
                pnlProfile.Visible = True
                pnlTask.Dock = DockStyle.Fill
                blnRedrawTh = False
                SpcRight.Visible = True

            ElseIf mnuChkProfile.Checked = False And mnuChkTask.Checked = False And mnuChkNote.Checked = True Then
                pnlNotes.BringToFront()
                pnlProfile.Dock = DockStyle.Right
                pnlProfile.Visible = True
                pnlNotes.Dock = DockStyle.Fill
                blnRedrawTh = False
                SpcRight.Visible = True

            ElseIf mnuChkProfile.Checked = False And mnuChkTask.Checked = True And mnuChkNote.Checked = True Then
                pnlNotes.BringToFront()
                pnlProfile.Dock = DockStyle.Right
                pnlProfile.Visible = True
                pnlTask.Dock = DockStyle.Bottom
                pnlNotes.Dock = DockStyle.Fill
                blnRedrawTh = False
                SpcRight.Visible = True

            ElseIf mnuChkNote.Checked = False And mnuChkTask.Checked = False And mnuChkProfile.Checked = False Then
                pnlNotes.BringToFront()
                pnlProperty.Dock = DockStyle.Top
                pnlTask.Dock = DockStyle.Bottom
                pnlNotes.Dock = DockStyle.Fill
                pnlProfile.Dock = DockStyle.None
                pnlProfile.Visible = False
                blnRedrawTh = False
                SpcRight.Visible = False

            End If
            ' The picture panel shows only when image preview is checked and thumbnail mode is
            ' off. Thumbnail mode also disables the preview menu item, so the user cannot turn
            ' preview on while thumbnails are drawn.
            If mnuImagePreview.Checked = True And blnthumbnail = False Then
                pnlPicture.Visible = True
            Else
                pnlPicture.Visible = False
            End If
            If blnthumbnail = True Then
                mnuImagePreview.Enabled = False
            Else
                mnuImagePreview.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            blnRedrawTh = False
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Hit-tests the mouse-up point in the search tree. A hit on a cell or a state image focuses
    ''' that node, and a right-click on a node whose Tag is greater than zero opens PopupSearch at
    ''' the screen cursor position. MenuOnKeyUp is called with "S" after every mouse-up, whether or
    ''' not a node was hit.
    ''' </summary>
    Private Sub trvSearch_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvSearch.MouseUp
        Try
            blnClickOnGrid = False
            Dim hInfo As TreeListHitInfo = trvSearch.CalcHitInfo(New Point(e.X, e.Y))
            ' The hit type is compared by its enum name as text, so only the "Cell" and
            ' "StateImage" hits focus a node.
            If hInfo.HitInfoType.ToString() = "Cell" Or hInfo.HitInfoType.ToString() = "StateImage" Then
                trvSearch.SetFocusedNode(hInfo.Node)
                If trvSearch.FocusedNode.Tag > 0 And e.Button = MouseButtons.Right Then
                    PopupSearch.ShowPopup(MousePosition)
                End If
            End If
            blnClickOnGrid = False
            MenuOnKeyUp(Nothing, "S")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub popupSaveSearchDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupSaveSearchDelete.ItemClick
        Try
            DeleteEvent()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A left click closes the task panel. The menu check is cleared before SetRightPanel runs
    ''' because the layout is chosen from the check states, not from panel visibility.
    ''' </summary>
    Private Sub lblTaskClos_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTaskClose.MouseUp
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                mnuChkTask.Checked = False
                pnlTask.Visible = False
                editXml("ShowTask", "False", False)
                SetRightPanel()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the notes dialog for the focused grid row only when its ID is not DBNull and exactly
    ''' one row is selected. LinkTo is used in place of ID when it is present. Rows whose ID is
    ''' longer than 10 characters, or whose Tag is "a" or "b", are skipped.
    ''' </summary>
    Private Sub txtNotes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNotes.DoubleClick
        Try
            If gvActiveView.GetFocusedRowCellValue("ID") Is DBNull.Value Then Exit Sub
            If gvActiveView.SelectedRowsCount = 1 Then
                Dim strID As String
                If Not IsDBNull(gvActiveView.GetFocusedRowCellValue("LinkTo")) Then
                    strID = gvActiveView.GetFocusedRowCellValue("LinkTo")
                Else
                    strID = gvActiveView.GetFocusedRowCellValue("ID")
                End If
                If strID.Length > 10 Then Exit Sub
                If gvActiveView.GetFocusedRowCellValue("Tag") <> "a" And gvActiveView.GetFocusedRowCellValue("Tag") <> "b" Then
                    Dim frmNotes As New frmNotes
                    frmNotes.txtNotes.Text = txtNotes.Text
                    frmNotes.ShowDialog()
                    ' After the dialog closes, the text box is reloaded from the row's Notes
                    ' column rather than from the dialog. A DBNull value shows as an empty string.
                    If IsDBNull(gvActiveView.GetFocusedRowCellValue("Notes")) = True Then
                        txtNotes.Text = ""
                    Else
                        txtNotes.Text = gvActiveView.GetFocusedRowCellValue("Notes")
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Works only when the focused explorer node has a non-empty Tag. The node's Path column (item
    ''' 1) is reduced to its last path segment, and that segment must pass IsFileFolderExist.
    ''' Otherwise warning A44 is shown and nothing else happens.
    ''' </summary>
    Private Sub popSearchTree_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popSearchTree.ItemClick
        Try
            If trvExplorer.FocusedNode.Tag <> "" Then
                If IsFileFolderExist(IO.Path.GetFileName(trvExplorer.FocusedNode.Item(1))) = False Then
                    XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                ' Switches the left side to the search tree, refreshes the saved searches, and
                ' marks the current module as "Search" before the search window opens.
                setToolBar("Search")
                trvTask.Visible = False
                trvExplorer.Visible = False
                trvSearch.Visible = True
                trvSearch.Visible = True
                trvTask.Visible = False
                FillSaveSearchTree()
                strModule = "Search"
                ' GetPath returns two parts joined by ">", and they are passed to frmSearch in
                ' reverse order after a fixed root prefix. For example, "A>B" becomes the prefix
                ' followed by "B>A". A result without ">" makes stAr(1) throw, and the Catch block
                ' handles it.
                Dim stAr() As String = GetPath(IO.Path.GetFileName(trvExplorer.FocusedNode.Item(1)), "N").Split(">")
                Dim frm As New frmSearch("Docsvault\" & stAr(1).ToString & ">" & stAr(0).ToString)
                frm.Show()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Focus returns to preNode whether the search opened, the warning was shown, or an
            ' exception occurred.
            trvExplorer.SetFocusedNode(preNode)
        End Try
    End Sub

    ''' <summary>
    ''' The tab context menu items reuse the tab strip's close-button handler and pass the menu
    ''' click arguments through.
    ''' </summary>
    Private Sub mnuCloseTab_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCloseTabGridBlank.ItemClick, mnuCloseTab.ItemClick
        Try
            tcMain_CloseButtonClick(sender, e)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub mnu_btnByName_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_btnBySize.ItemClick, mnu_btnByDate.ItemClick, mnu_btnByName.ItemClick, mnu_btnByIcon.ItemClick
        Try
            If e.Item.Name = "mnu_btnByIcon" Then
                ' Icon order sorts by Tag and then Extension. The sort is set on the DefaultView
                ' of the table behind the grid's DataView. When thumbnails are shown they are
                ' redrawn so they follow the new order.
                CType(gvActiveView.DataSource, DataView).Table.DefaultView.Sort = "Tag, Extension asc"
                If blnthumbnail = True Then
                    ReDrawThumbnail()
                End If
            Else
                Dim sort As String = "Created "
                ' Substring(9) removes the 9-character "mnu_btnBy" prefix. "Date" maps to the
                ' "Created Date" column, and the other names are used as column names. For example,
                ' mnu_btnBySize gives "Tag, Size asc".
                sort = IIf(e.Item.Name.Substring(9) = "Date", sort & e.Item.Name.Substring(9), e.Item.Name.Substring(9))
                CType(gvActiveView.DataSource, DataView).Table.DefaultView.Sort = "Tag, " & sort & " asc"
                If blnthumbnail = True Then
                    ReDrawThumbnail()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Builds a one-row table from the focused explorer node and opens the burn-to-CD dialog. When
    ''' the node's root has the Tag "LC", the table has Name, Path and a Tag of "b", and the dialog
    ''' gets True. Otherwise it has Name, Path and an empty Size column, and the dialog gets False.
    ''' </summary>
    Private Sub popBurnCDTree_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popBurnCDTree.ItemClick
        Dim myRows As DataRow
        Dim dt As DataTable = New DataTable
        Dim fBurnToCD As frmBurnToCD
        Try
            blnRightClick = True
            If trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                Dim mItem(2) As Object
                dt.Columns.Add("Name")
                dt.Columns.Add("Path")
                dt.Columns.Add("Tag")
                myRows = dt.NewRow
                myRows("Name") = trvExplorer.FocusedNode(0)
                myRows("Path") = trvExplorer.FocusedNode(1)
                myRows("Tag") = "b"
                dt.Rows.Add(myRows)
                fBurnToCD = New frmBurnToCD(dt, True)
                fBurnToCD.ShowDialog()
                fBurnToCD.Dispose()
            Else
                dt.Columns.Add("Name")
                dt.Columns.Add("Path")
                dt.Columns.Add("Size")
                myRows = dt.NewRow
                myRows("Name") = trvExplorer.FocusedNode(0)
                myRows("Path") = trvExplorer.FocusedNode(1)
                dt.Rows.Add(myRows)
                fBurnToCD = New frmBurnToCD(dt, False)
                fBurnToCD.ShowDialog()
                fBurnToCD.Dispose()
            End If
            ' blnRightClick stays True while the modal dialog is open. The Finally block clears it
            ' and restores focus to preNode again, so this happens even when an exception skips
            ' this line.
            trvExplorer.SetFocusedNode(preNode)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            If fBurnToCD IsNot Nothing Then fBurnToCD = Nothing
            blnRightClick = False
            trvExplorer.SetFocusedNode(preNode)
        End Try

    End Sub

    ''' <summary>
    ''' Records the left splitter's X position in slot 0 of arrspcLeftRight.
    ''' </summary>
    Private Sub spcLeft_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles spcLeft.SplitterMoved
        arrspcLeftRight(0) = spcLeft.Location.X
    End Sub

    ''' <summary>
    ''' Records the right splitter's X position in slot 1 of arrspcLeftRight.
    ''' </summary>
    Private Sub SpcRight_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SpcRight.SplitterMoved
        arrspcLeftRight(1) = SpcRight.Location.X
    End Sub

    ''' <summary>
    ''' Applies the menu check to the status bar. StatusBar_VisibleChanged then saves the setting.
    ''' </summary>
    Private Sub mnuStatusBar_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuStatusBar.CheckedChanged
        Try
            If mnuStatusBar.Checked = True Then
                StatusBar.Visible = True
            Else
                StatusBar.Visible = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the menu check in step with the status bar and saves "ShowStatusBar". Setting Checked
    ''' here may raise mnuStatusBar_CheckedChanged, which only sets Visible to the value it already
    ''' has.
    ''' </summary>
    Private Sub StatusBar_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusBar.VisibleChanged
        Try
            If StatusBar.Visible = True Then
                mnuStatusBar.Checked = True
                editXml("ShowStatusBar", "True", False)
            Else
                mnuStatusBar.Checked = False
                editXml("ShowStatusBar", "False", False)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same pairing for the toolbar: syncs mnuToolBar and saves "ShowToolBar".
    ''' </summary>
    Private Sub tbMain_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbMain.VisibleChanged
        Try
            If tbMain.Visible = True Then
                mnuToolBar.Checked = True
                editXml("ShowToolBar", "True", False)
            Else
                mnuToolBar.Checked = False
                editXml("ShowToolBar", "False", False)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Applies the menu check to the toolbar. tbMain_VisibleChanged then saves the setting.
    ''' </summary>
    Private Sub mnuToolBar_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuToolBar.CheckedChanged
        Try
            If mnuToolBar.Checked = True Then
                tbMain.Visible = True
            Else
                tbMain.Visible = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the scanner for a folder taken from the explorer tree when blnClickOnGrid is False, or
    ''' from the focused grid row otherwise. In both cases the last segment of the path, after the
    ''' final backslash, must pass IsFileFolderExist, or warning A103 is shown.
    ''' </summary>
    Private Sub popScanDocsGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popScanDocsTree.ItemClick, popScanDocsGrid.ItemClick
        Try
            If blnClickOnGrid = False Then
                Dim arrPathName() As String
                blnRightClick = True
                Dim strPathName As String = trvExplorer.FocusedNode.Item(trvExplorer.Columns("Path")).ToString
                If IsFileFolderExist(strPathName.Substring(strPathName.LastIndexOf("\") + 1)) = True Then
                    'Open Scan
                    Dim frmScanner As frmScanner
                    Dim nodeCur As TreeListNode = trvExplorer.FocusedNode
                    ' The first two characters of a node tag give its level: "DR" is the root
                    ' level and "FD" is a folder. Tags starting with anything else open nothing.
                    Const LenLevel As Integer = 2
                    Dim Level As String = (Mid(nodeCur.Tag, 1, LenLevel))
                    If Level = "DR" Then
                        'Scan In Root Level
                        frmScanner = New frmScanner(CStr(nodeCur.Item("Path")), CStr(nodeCur.Item("Folder")), False)
                        frmScanner.ShowDialog()
                        frmScanner.Dispose()
                        Exit Sub
                    ElseIf Level = "FD" Then
                        ' For a folder, GetPath returns the path and name joined by ">". A first
                        ' part of "False" ends the handler without opening the scanner.
                        Dim sPath As String = GetPath(CStr(nodeCur.Tag), "N")
                        arrPathName = sPath.Split(">")
                        If arrPathName(0) = "False" Then Exit Sub
                        frmScanner = New frmScanner(arrPathName(0), arrPathName(1), False)
                        frmScanner.ShowDialog()
                        frmScanner.Dispose()
                        Exit Sub
                    End If
                Else
                    XtraMessageBox.Show(Message("A103"), strDVTitle.ToString, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                Dim arrPathName() As String
                Dim DirPath As String
                ' The grid row's Path is used when it is present, and the tree's focused node path
                ' is used when it is DBNull.
                If Not IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Path"))) Then
                    DirPath = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Path"))
                Else
                    DirPath = trvExplorer.FocusedNode.Item(trvExplorer.Columns("Path")).ToString
                End If
                Dim frmScanner As frmScanner
                ' Continues only when the last path segment starts with "FD". For example, a
                ' segment "FD12" passes and "DR3" exits.
                If DirPath.ToString.Substring(DirPath.LastIndexOf("\") + 1).Substring(0, 2) <> "FD" Then Exit Sub
                If IsFileFolderExist(DirPath.Substring(DirPath.LastIndexOf("\") + 1)) = True Then
                    Dim sID As String = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")
                    ' The row's ID prefix selects the scanner arguments. "DR" uses the row's Path
                    ' and Name, and "FD" resolves the folder through GetPath as in the tree
                    ' branch.
                    Select Case sID.Substring(0, 2)
                        Case "DR"
                            'Scan In Root Level
                            frmScanner = New frmScanner(CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Path")), CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Name")), False)
                            frmScanner.ShowDialog()
                            frmScanner.Dispose()
                        Case "FD"
                            Dim sPath As String = GetPath(CStr(sID), "N")
                            If sPath.Split(">")(0) = "False" Then Exit Sub
                            arrPathName = sPath.Split(">")
                            frmScanner = New frmScanner(arrPathName(0), arrPathName(1), False)
                            frmScanner.ShowDialog()
                            frmScanner.Dispose()
                    End Select
                Else
                    XtraMessageBox.Show(Message("A103"), strDVTitle.ToString, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Exit Sub still runs this block. blnRightClick is cleared and preNode is refocused
            ' only for the tree path, because the grid path never set blnRightClick.
            If blnClickOnGrid = False Then
                blnRightClick = False
                trvExplorer.SetFocusedNode(preNode)
            End If
        End Try

    End Sub
End Class
End Namespace
