' Handles drops onto the explorer tree and a set of grid context-menu commands for burning,
' viewing, opening with, checking in and checking out. A drop comes from one of three sources:
' files from the shell, a dragged tree node, or the selected grid rows. Each source is checked so
' that an item cannot land in itself or below itself. It is then handed to clsFile through
' FileCutOrCopy and FilePaste, with the target made the focused tree node. Shared form fields
' carry state between these steps, notably blnDragOrCopy, blnRightClick, blnFlagDragCopy, cutNode,
' copyStr, blnClickOnGrid, preNode and colNode.
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.SqlClient
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors
Imports ZenvaVan.ClsFile
Imports DevExpress.XtraBars
Imports Microsoft.Office.Interop
Imports Microsoft.Win32
Imports GalbeRio.ModMain
Imports System.IO
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTab

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Every refusal below follows one pattern: it shows Message("A58"), then the item's name, then
    ''' a second message, clears blnDragOrCopy and leaves the handler.
    ''' </summary>
    Private Sub trvExplorer_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trvExplorer.DragDrop
        Try
            ' Pending window messages are processed before any state changes. blnRightClick and
            ' blnDragOrCopy stay True for the whole drop and are cleared in Finally, which also
            ' runs on each Exit Sub below.
            Application.DoEvents()
            blnRightClick = True


            Dim objhitinfo As TreeListHitInfo
            Dim oldNode As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim strFiles() As String
            Dim x As Short
            Dim aryIndex() As Integer
            Dim copyPath As String

            blnDragOrCopy = True
            ' A Copy drop effect makes the transfer a copy; otherwise blnFlagDragCopy starts
            ' False, meaning a move, though several branches below force it to True.
            If e.Effect = DragDropEffects.Copy Then
                blnFlagDragCopy = True
            Else
                blnFlagDragCopy = False
            End If

            ' The drop point arrives in screen coordinates, so it is converted to tree client
            ' coordinates before hit testing; objhitinfo.Node is the drop target.
            objhitinfo = Me.trvExplorer.CalcHitInfo(Me.trvExplorer.PointToClient(New System.Drawing.Point(e.X, e.Y)))
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then

                ' Shell file drop: FilePaste takes no arguments, so the dropped path list travels
                ' through the shared copyStr and the target through the focused node.
                strFiles = e.Data.GetData(DataFormats.FileDrop)
                ReDim copyStr(strFiles.Length)
                copyStr = strFiles
                trvExplorer.FocusedNode = objhitinfo.Node
                clsFile.FilePaste()
            ElseIf e.Data.GetDataPresent(GetType(DevExpress.XtraTreeList.Nodes.TreeListNode)) Then

                ' Tree-node drag: the dragged node is taken from the data object. Dropping it onto
                ' its own parent is refused, since it would stay where it already is.
                oldNode = CType(e.Data.GetData(GetType(DevExpress.XtraTreeList.Nodes.TreeListNode)), DevExpress.XtraTreeList.Nodes.TreeListNode)
                If oldNode.ParentNode Is objhitinfo.Node Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A58") & oldNode.GetDisplayText(0) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    blnDragOrCopy = False
                    Exit Sub

                ElseIf IsSameOrInside(CType(objhitinfo.Node.Item(1), String), CType(oldNode.Item(1), String)) Then

                    ' Reached when the target's column 1 text equals the source's column 1 text or
                    ' continues it after a path separator (case-insensitive), e.g. target
                    ' "C:\Docs\Sub" with source "C:\Docs". A
                    ' folder cannot go inside itself, so the drop is refused.
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A58") & oldNode.GetDisplayText(0) & Message("A60"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    blnDragOrCopy = False
                    Exit Sub
                Else
                    ' The root tags of source and target pick the case. Only "LC" and "DV" roots
                    ' are handled; any other tag pair falls through without pasting.
                    Select Case (oldNode.RootNode.Tag)

                        Case "LC"
                            Select Case (objhitinfo.Node.RootNode.Tag)

                                Case "LC"
                                    clsFile.FileCutOrCopy(oldNode, False)
                                    ' A move stays a move only when the source path starts with
                                    ' the target's first two characters and neither path begins
                                    ' with "\\"; otherwise it becomes a copy. For example, source
                                    ' "D:\a" onto target "C:\b" fails StartsWith("C:") and copies.
                                    ' A move records the source's parent in cutNode.
                                    If oldNode.Item("Path").ToString().StartsWith(Mid(CType(objhitinfo.Node.Item("Path"), String), 1, 2)) = False OrElse Mid(CType(oldNode.Item("Path"), String), 1, 2) = "\\" OrElse Mid(CType(objhitinfo.Node.Item("Path"), String), 1, 2) = "\\" Then
                                        blnFlagDragCopy = True
                                    Else
                                        If blnFlagDragCopy = False Then
                                            cutNode = oldNode.ParentNode
                                        End If
                                    End If
                                    ' The hit node is focused before FilePaste because the paste
                                    ' receives no target argument; focus goes to tcmain during the
                                    ' paste and back to the tree afterwards.
                                    trvExplorer.FocusedNode = objhitinfo.Node
                                    tcmain.Focus()
                                    clsFile.FilePaste()
                                    trvExplorer.Focus()

                                Case "DV"
                                    clsFile.FileCutOrCopy(oldNode, False)
                                    trvExplorer.FocusedNode = objhitinfo.Node
                                    tcmain.Focus()
                                    clsFile.FilePaste()
                                    trvExplorer.Focus()
                                    ' Only this case refreshes the focused target node after
                                    ' pasting.
                                    RefreshTree(trvExplorer.FocusedNode)
                            End Select
                        Case "DV"
                            Select Case (objhitinfo.Node.RootNode.Tag)

                                Case "LC"
                                    clsFile.FileCutOrCopy(oldNode, False)
                                    ' A node dragged from a "DV" root into an "LC" root is always
                                    ' copied, whatever the drop effect.
                                    blnFlagDragCopy = True
                                    trvExplorer.FocusedNode = objhitinfo.Node
                                    tcmain.Focus()
                                    clsFile.FilePaste()
                                    trvExplorer.Focus()

                                Case "DV"

                                    ' A move between two "DV" nodes needs a Yes answer to the A331
                                    ' question. No leaves before anything is cut, and Finally
                                    ' still clears the flags.
                                    If blnFlagDragCopy = False Then
                                        If DevExpress.XtraEditors.XtraMessageBox.Show(Message("A331"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                            Exit Sub
                                        End If
                                    End If

                                    clsFile.FileCutOrCopy(oldNode, False)
                                    If blnFlagDragCopy = False Then
                                        cutNode = oldNode.ParentNode
                                    End If
                                    trvExplorer.FocusedNode = objhitinfo.Node
                                    tcmain.Focus()
                                    ' When FilePaste reports False, focus returns to preNode
                                    ' instead of staying on the drop target.
                                    If clsFile.FilePaste() = False Then
                                        trvExplorer.SetFocusedNode(preNode)
                                    End If
                                    trvExplorer.Focus()
                            End Select
                    End Select
                End If
            Else
                ' With neither files nor a node in the data object, the drop is treated as the
                ' selected rows of gvActiveView; x is reset here and reused by the loop.
                x = 0
                aryIndex = gvActiveView.GetSelectedRows
                For x = 0 To aryIndex.Length - 1
                    ' Rows whose Path cell is DBNull skip the nesting check.
                    If gvActiveView.GetRowCellValue(aryIndex(x), gvActiveView.Columns.Item("Path")) IsNot DBNull.Value Then
                        copyPath = CType(gvActiveView.GetRowCellValue(aryIndex(x), gvActiveView.Columns.Item("Path")), String)
                        ' One selected row whose path is the target's column 1 text, or a folder
                        ' above it, rejects the whole drop before anything is pasted.
                        If IsSameOrInside(CType(objhitinfo.Node.Item(1), String), copyPath) Then
                            If objhitinfo.Node.RootNode.Tag = "DV" Then
                                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A58") & gvActiveView.GetRowCellValue(aryIndex(x), gvActiveView.Columns.Item("Name")) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A58") & IO.Path.GetFileName(copyPath) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            blnDragOrCopy = False
                            Exit Sub
                        End If
                    End If
                Next
                ' In this branch the tree's focused node is used as the source node for the cut or
                ' copy.
                oldNode = trvExplorer.FocusedNode

                ' Dropping rows onto the node they came from is refused, and only the first
                ' selected row picks the message. Its file name starting with "FL" (upper-cased,
                ' so "fl" counts too), or a path that exists as a file, gives A97; "FD" or
                ' anything else gives A59. With no selected rows, aryIndex(0) throws and the Catch
                ' logs it.
                If oldNode Is objhitinfo.Node Then
                    Dim chkExtention As String = UCase(Mid(IO.Path.GetFileName(CType(gvActiveView.GetRowCellValue(aryIndex(0), gvActiveView.Columns.Item("Path")), String)), 1, 2))
                    If chkExtention = "FL" Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("A58") & gvActiveView.GetRowCellValue(aryIndex(0), gvActiveView.Columns.Item("Name")) & Message("A97"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf chkExtention = "FD" Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("A58") & gvActiveView.GetRowCellValue(aryIndex(0), gvActiveView.Columns.Item("Name")) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf IO.File.Exists(gvActiveView.GetRowCellValue(aryIndex(0), gvActiveView.Columns.Item("Path"))) Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("A58") & gvActiveView.GetRowCellValue(aryIndex(0), gvActiveView.Columns.Item("Name")) & Message("A97"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("A58") & gvActiveView.GetRowCellValue(aryIndex(0), gvActiveView.Columns.Item("Name")) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    blnDragOrCopy = False
                    Exit Sub
                Else
                    Select Case (oldNode.RootNode.Tag)
                        Case "DV"

                            Select Case (objhitinfo.Node.RootNode.Tag)

                                Case "DV"

                                    If blnFlagDragCopy = False Then
                                        If DevExpress.XtraEditors.XtraMessageBox.Show(Message("A331"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                            Exit Sub
                                        End If
                                    End If
                                    ' Unlike the matching tree-node case, a "DV" to "DV" move from
                                    ' the grid leaves cutNode unset. Each grid case clears
                                    ' blnClickOnGrid before pasting.
                                    clsFile.FileCutOrCopy(oldNode, False)
                                    trvExplorer.FocusedNode = objhitinfo.Node
                                    tcmain.Focus()
                                    blnClickOnGrid = False
                                    If clsFile.FilePaste() = False Then
                                        trvExplorer.SetFocusedNode(preNode)
                                    End If
                                    trvExplorer.Focus()
                                Case "LC"
                                    ' This is the only call in the handler that passes True as
                                    ' FileCutOrCopy's second argument, and the transfer is then
                                    ' forced to a copy.
                                    clsFile.FileCutOrCopy(oldNode, True)
                                    trvExplorer.FocusedNode = objhitinfo.Node
                                    tcmain.Focus()
                                    blnFlagDragCopy = True
                                    blnClickOnGrid = False
                                    clsFile.FilePaste()
                                    trvExplorer.Focus()
                            End Select

                        Case "LC"
                            Select Case (objhitinfo.Node.RootNode.Tag)

                                Case "DV"
                                    clsFile.FileCutOrCopy(oldNode, False)
                                    trvExplorer.FocusedNode = objhitinfo.Node
                                    tcmain.Focus()
                                    blnClickOnGrid = False
                                    blnFlagDragCopy = True
                                    If clsFile.FilePaste() = False Then
                                        trvExplorer.SetFocusedNode(preNode)
                                    End If
                                    trvExplorer.Focus()
                                Case "LC"
                                    clsFile.FileCutOrCopy(oldNode, False)
                                    ' This uses the same drive and "\\" test as the tree branch,
                                    ' but a move here records the source node itself in cutNode
                                    ' rather than its parent.
                                    If oldNode.Item("Path").ToString().StartsWith(Mid(CType(objhitinfo.Node.Item("Path"), String), 1, 2)) = False OrElse Mid(CType(oldNode.Item("Path"), String), 1, 2) = "\\" OrElse Mid(CType(objhitinfo.Node.Item("Path"), String), 1, 2) = "\\" Then
                                        blnFlagDragCopy = True
                                    Else
                                        If blnFlagDragCopy = False Then
                                            cutNode = oldNode
                                        End If
                                    End If
                                    trvExplorer.FocusedNode = objhitinfo.Node
                                    tcmain.Focus()
                                    blnClickOnGrid = False
                                    If clsFile.FilePaste() = False Then
                                        trvExplorer.SetFocusedNode(preNode)
                                    End If
                                    trvExplorer.Focus()
                            End Select
                    End Select
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            ' Runs on every exit, including the early refusals and the Catch, so the drag flags
            ' never outlive the drop.
            blnDragOrCopy = False
            blnRightClick = False
            Application.DoEvents()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when strTarget equals strSource ignoring case, or starts with strSource
    ''' followed by a backslash or slash. Trailing separators on the source are trimmed first, so
    ''' "C:\Docs\" and "C:\Docs" behave alike. Target "C:\Docs2" against "C:\Docs" is False because
    ''' the next character is not a separator.
    ''' </summary>
    Private Function IsSameOrInside(ByVal strTarget As String, ByVal strSource As String) As Boolean
        If String.IsNullOrEmpty(strSource) OrElse strTarget Is Nothing Then
            ' With an empty or Nothing source, InStr decides the result. A zero-length source
            ' matches at position 1 for any non-empty target, giving True. A Nothing or empty
            ' target yields 0, giving False.
            Return InStr(strTarget, strSource, CompareMethod.Text) <> 0
        End If
        If String.Compare(strTarget, strSource, True) = 0 Then Return True
        Dim strPrefix As String = strSource.TrimEnd("\"c, "/"c)
        Return strTarget.StartsWith(strPrefix & "\", StringComparison.OrdinalIgnoreCase) OrElse strTarget.StartsWith(strPrefix & "/", StringComparison.OrdinalIgnoreCase)
    End Function
    Private Sub trvExplorer_AfterCollapse(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles trvExplorer.AfterCollapse
        Try

            ' colNode is the node that was focused when BeforeCollapse fired. The tab page is
            ' refilled only when the form is visible and the collapse changed the focused node.
            If Visible AndAlso (colNode Is trvExplorer.FocusedNode) = False Then
                FillTabPage()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub trvExplorer_AfterExpand(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles trvExplorer.AfterExpand
        Try
            ' BestFitVisibleOnly limits the width calculation to visible nodes, so the Folder
            ' column fits the newly shown children.
            trvExplorer.BestFitVisibleOnly = True
            trvExplorer.Columns.Item("Folder").BestFit()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub trvExplorer_BeforeCollapse(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.BeforeCollapseEventArgs) Handles trvExplorer.BeforeCollapse
        Try
            ' Saved for AfterCollapse, which compares it with the focus after the collapse.
            colNode = trvExplorer.FocusedNode
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a table from the selected grid rows and shows frmBurnToCD modally with it. The
    ''' Boolean given to the form is True under an "LC" root and False otherwise, and rows with a
    ''' DBNull ID are left out in both branches.
    ''' </summary>
    Private Sub popBurnCDGrid_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popBurnCDGrid.ItemClick
        Dim strPath As String
        Dim dtBurn As New DataTable
        Dim frmBurn As frmBurnToCD
        Dim aryIndex() As Integer
        Dim i As Integer
        Dim params(2) As Object
        Dim FileSizeOK As Boolean = True
        Try
            If trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                dtBurn.Columns.Add("Name")
                dtBurn.Columns.Add("Path")
                dtBurn.Columns.Add("Size")
                dtBurn.Columns.Add("Tag")
                Dim rowNew As DataRow
                ' Under "LC", rows are copied with Name, Path, Size and Tag and no rights check.
                ' The dialog opens even when no row qualifies.
                aryIndex = gvActiveView.GetSelectedRows
                For i = 0 To aryIndex.Length - 1
                    If gvActiveView.GetRowCellValue(aryIndex(i), "ID") IsNot DBNull.Value Then
                        rowNew = dtBurn.NewRow()
                        rowNew("Name") = gvActiveView.GetRowCellValue(aryIndex(i), "Name")
                        rowNew("Path") = gvActiveView.GetRowCellValue(aryIndex(i), "Path")
                        rowNew("Size") = gvActiveView.GetRowCellValue(aryIndex(i), "Size")
                        rowNew("Tag") = gvActiveView.GetRowCellValue(aryIndex(i), "Tag")
                        dtBurn.Rows.Add(rowNew)
                    End If
                Next
                frmBurn = New frmBurnToCD(dtBurn, True)
                frmBurn.ShowDialog()
                frmBurn.Dispose()
            Else

                dtBurn.Columns.Add("Name")
                dtBurn.Columns.Add("Path")
                dtBurn.Columns.Add("Size")
                Dim ColNames() As String
                aryIndex = gvActiveView.GetSelectedRows
                ReDim ColNames(gvActiveView.SelectedRowsCount - 1)
                For i = 0 To aryIndex.Length - 1
                    If gvActiveView.GetRowCellValue(aryIndex(i), "ID") IsNot DBNull.Value Then
                        strPath = CType(gvActiveView.GetRowCellValue(aryIndex(i), gvActiveView.Columns.Item(6)), String)

                        ' The export right is tested with the current loop row's own SEID and
                        ' OWNERID, so each selected row gets its own result.
                        If FileFolderRight(gvActiveView.GetRowCellValue(aryIndex(i), "SEID"), gvActiveView.GetRowCellValue(aryIndex(i), "OWNERID"), RIGHT.EXPORT, Nothing, Nothing) Then

                            ' DataRowCollection.Add with an object array builds a new row from the
                            ' array's values, so the one three-element params array can be
                            ' refilled for each row.
                            params(0) = gvActiveView.GetRowCellValue(aryIndex(i), "Name")
                            params(1) = gvActiveView.GetRowCellValue(aryIndex(i), "Path")
                            params(2) = gvActiveView.GetRowCellValue(aryIndex(i), "Size")
                            dtBurn.Rows.Add(params)
                        Else
                            ' Despite its name, FileSizeOK turns False when a row lacks the export
                            ' right. It only decides whether a warning comes before the dialog.
                            FileSizeOK = False
                        End If
                    End If
                Next
                ' If at least one row passed, A135 is shown only when some rows were refused. If
                ' none passed, the same warning is shown and no dialog opens.
                If dtBurn.Rows.Count <> 0 Then
                    If FileSizeOK = False Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("A135"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    frmBurn = New frmBurnToCD(dtBurn, False)
                    frmBurn.ShowDialog()
                    frmBurn.Dispose()
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A135"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            ' The form was already disposed after ShowDialog; this only drops the reference.
            If frmBurn IsNot Nothing Then
                frmBurn = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Opens the focused grid row. Under a "WF" root, the focused node's Tag decides which cell
    ''' supplies the path and how it opens; any other root uses FileOpen without a path.
    ''' </summary>
    Private Sub popViewGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popViewGrid.ItemClick
        Try
            WaitCursor()
            Dim fPath As String
            If MainModule.objMain.trvExplorer.FocusedNode.RootNode.Tag = "WF" Then
                Dim node1 As DevExpress.XtraTreeList.Nodes.TreeListNode = trvExplorer.FocusedNode
                If node1.Tag = "DW" Then
                    ' For "DW" nodes the path comes from the Name cell. A row Tag of "c" opens it
                    ' with FileOpen; any other tag opens it as a folder under node1.
                    fPath = MainModule.objMain.gvActiveView.GetRowCellValue(MainModule.objMain.gvActiveView.FocusedRowHandle, MainModule.objMain.gvActiveView.Columns.Item("Name"))
                    If MainModule.objMain.gvActiveView.GetRowCellValue(MainModule.objMain.gvActiveView.FocusedRowHandle, MainModule.objMain.gvActiveView.Columns.Item("Tag")) = "c" Then
                        clsFile.FileOpen(fPath, False, True, "", False)
                    Else
                        FolderOpenByPath(node1, fPath)
                    End If
                Else
                    If node1.Tag = "SW" Then
                        ' For "SW" nodes the Path cell is used, and the file-or-folder choice
                        ' rests on whether that path exists as a file rather than on the row Tag.
                        fPath = MainModule.objMain.gvActiveView.GetRowCellValue(MainModule.objMain.gvActiveView.FocusedRowHandle, MainModule.objMain.gvActiveView.Columns.Item("Path"))
                        If IO.File.Exists(fPath) Then
                            clsFile.FileOpen(fPath, False, True, "", False)
                        Else
                            FolderOpenByPath(node1, fPath)
                        End If
                    Else
                        ' For any other node tag, the branch depends on whether the row's Name and
                        ' ID cells hold equal values; both sides then use the row Tag "c" to
                        ' choose FileOpen over FolderOpenByPath.
                        If MainModule.objMain.gvActiveView.GetRowCellValue(MainModule.objMain.gvActiveView.FocusedRowHandle, "Name") = MainModule.objMain.gvActiveView.GetRowCellValue(MainModule.objMain.gvActiveView.FocusedRowHandle, "ID") Then
                            fPath = MainModule.objMain.gvActiveView.GetRowCellValue(MainModule.objMain.gvActiveView.FocusedRowHandle, "Path")
                            If MainModule.objMain.gvActiveView.GetRowCellValue(MainModule.objMain.gvActiveView.FocusedRowHandle, MainModule.objMain.gvActiveView.Columns.Item("Tag")) = "c" Then
                                clsFile.FileOpen(fPath, False, True, "", False)
                            Else
                                FolderOpenByPath(node1, fPath)
                            End If
                        Else
                            fPath = MainModule.objMain.gvActiveView.GetRowCellValue(MainModule.objMain.gvActiveView.FocusedRowHandle, "Path")
                            If MainModule.objMain.gvActiveView.GetRowCellValue(MainModule.objMain.gvActiveView.FocusedRowHandle, MainModule.objMain.gvActiveView.Columns.Item("Tag")) = "c" Then
                                clsFile.FileOpen(False, "", Nothing, False)
                            Else
                                FolderOpenByPath(node1, fPath)
                            End If
                        End If
                    End If
                End If
            Else
                ' Outside a "WF" root, FileOpen gets False as its first argument; Open With makes
                ' the same call with True.
                clsFile.FileOpen(False, "", Nothing, False)
            End If
            DefaultCursorSB()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub popOpenWithGrid_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popOpenWithGrid.ItemClick
        Try

            WaitCursor()
            ' Differs from View outside "WF" only by passing True as FileOpen's first argument,
            ' with the wait cursor shown around the call.
            clsFile.FileOpen(True, "", Nothing, False)
            DefaultCursorSB()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub popCheckInGrid_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCheckInGrid.ItemClick
        Try
            ' Check-in is delegated entirely to clsFile.CheckIn with OpenMode.other; unlike
            ' check-out, no cursor reset follows it here.
            clsFile.CheckIn(False, True, Nothing, clsFile.OpenMode.other, "")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub popCheckOutGrid_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCheckOutGrid.ItemClick
        Try
            ' CheckOut is followed by DefaultCursorSB to restore the normal cursor.
            clsFile.CheckOut(False)
            DefaultCursorSB()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
