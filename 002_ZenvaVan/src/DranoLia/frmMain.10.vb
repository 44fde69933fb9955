' Runs the main form's tab strip, recycle-bin button, delete/cut/copy/paste commands and the
' refresh of the explorer tree. Tab pages are told apart by their Tag: tags starting with "<" mark
' the fixed views (Task In, Task Out, Personal, Search), and any other tag marks a folder tab. The
' command handlers share form-level flags such as blnClickOnGrid, blnDeleteFailed and
' blnDelFromMain, set around calls into clsFile and read again in Finally blocks to restore tree
' focus and menu state. RefreshTree starts a recursive walk through RefreshTree1 and addChildNode,
' with bolnode making sure the start node's children are reloaded once.
Imports DranoLia.clsTree
Imports DranoLia.clsTreeMoveNode
Imports DranoLia.clsDbInteraction
Imports DevExpress.XtraGrid.Columns
Imports System.IO
Imports DevExpress.XtraTab
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Tile
Imports DevExpress.XtraTreeList.Nodes
Imports DevelopDotNet.Compression
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraEditors
Imports Microsoft.Win32
Imports System.Net.Mail
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors.Repository
Imports TaskScheduler
Imports DevExpress.XtraBars
Imports Microsoft.VisualBasic

Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub tcMain_CloseButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tcMain.CloseButtonClick
        Try
            Dim strPath As String
            Dim i As Byte
            Dim intTabIndex As Int16
            ' The last tab page can never be closed; the handler returns when it is the one
            ' selected.
            If tcMain.SelectedTabPage Is tcMain.TabPages.Item(tcMain.TabPages.Count - 1) Then Exit Sub
            ' When the selected tab is a folder tab, the folder tabs are counted; if it is the
            ' only one (i = 1), closing is refused, so at least one folder tab always stays open.
            If Not tcMain.SelectedTabPage.Tag.ToString.StartsWith("<") Then
                For Each ptrTabPage As DevExpress.XtraTab.XtraTabPage In tcMain.TabPages
                    If Not ptrTabPage.Tag.ToString.StartsWith("<") Then
                        i = i + 1
                    End If
                Next
                If i = 1 Then
                    Exit Sub
                End If
            End If
            ' The index is kept before removal so that the neighbouring tab can be selected
            ' afterwards.
            intTabIndex = tcMain.SelectedTabPageIndex

            ' Only folder tabs have an entry to drop, keyed by the file-name part of the tag.
            If tcMain.SelectedTabPage.Tag.ToString.IndexOf("<") < 0 Then
                RemoveHashTable(System.IO.Path.GetFileName(tcMain.SelectedTabPage.Tag.ToString))
            End If

            ' Closing the search tab only sets blnSearchThread; closing any other tab disposes the
            ' preview picture instead.
            If tcMain.SelectedTabPage.Tag = "<Search>" Then
                If blnSearchThread = False Then
                    blnSearchThread = True
                End If
            Else
                DisposePicture()
            End If

            Try
                ' The temp folder is named after the last 10 characters of the tag. If the tag is
                ' shorter, Substring throws, and the empty Catch skips the deletion while the
                ' close goes on.
                strPath = System.IO.Path.GetTempPath() & "\Docsvault\" & tcMain.SelectedTabPage.Tag.ToString.Substring(tcMain.SelectedTabPage.Tag.ToString.Length - 10, 10)
                If Directory.Exists(strPath) Then
                    DeleteFolder(strPath)
                End If

            Catch ex As Exception
            End Try
            ' ActiveTable is cleared for every closed tab except the Personal view.
            If Not tcMain.SelectedTabPage.Tag = "<Personal>" Then
                objMain.ActiveTable.Clear()
            End If
            tcMain.TabPages.Remove(tcMain.SelectedTabPage)
            ' Selects the tab to the left of the one just closed, or the first tab when none is left of it.
            tcMain.SelectedTabPageIndex = Math.Max(0, intTabIndex - 1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Public Sub SetRecyclebinIcon()
        Try
            Dim AssemblyName As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name.ToString
            Dim ptrimage As Image
            Dim ptrStream As Stream
            Dim _Recyclebin, _cabinets As Int16
            Dim strSqlCommand As String


            ' Counts folders in the recycle bin that the current user deleted, with folder flag
            ' 'Y' or 'Z'; single quotes in the user id are doubled so the value stays inside the
            ' SQL string literal.
            strSqlCommand = "select count(*) from folderstructure where (folderdeleteflag='Y' or folderdeleteflag='Z') and selfdeleteflag='Y' and deleteby='" & Replace(strUserId, "'", "''") & "'"
            _cabinets = objDB.cmdExecuteScalar(strSqlCommand, False)
            ' File rows are only counted when no deleted folder was found; either count above zero
            ' gives the full icon, and both zero gives the empty one.
            If _cabinets > 0 Then
                ptrStream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType, "FullRecyclebin.png")
            Else
                strSqlCommand = "select count(*) from container where filedeleteflag='Y' and selfdeleteflag='Y' and deleteby='" & Replace(strUserId, "'", "''") & "'"
                _Recyclebin = objDB.cmdExecuteScalar(strSqlCommand, False)
                If _Recyclebin > 0 Then
                    ptrStream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType, "FullRecyclebin.png")
                Else
                    ptrStream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType, "EmptyRecyclebin.png")
                End If
            End If

            ' The glyph is built from an embedded resource stream found relative to this form's
            ' type.
            ptrimage = System.Drawing.Image.FromStream(ptrStream)
            Me.tbtnRecycleBin.Glyph = ptrimage
            OptimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub trvExplorer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvExplorer.MouseDown
        Try
            ' A click on the tree marks the next command as coming from the tree rather than the
            ' grid, and resets the preview pane.
            blnClickOnGrid = False
            PicPrev.Image = SetNoPreviewImage()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub closetab(ByVal strFolderID As String)
        Try
            ' Walks the pages backwards so that removing one does not shift the indexes still to
            ' be visited. Any tag containing the folder id, anywhere in it, is closed.
            For intPage As Integer = tcMain.TabPages.Count - 1 To 0 Step -1
                Dim ptrTabPage As DevExpress.XtraTab.XtraTabPage = tcMain.TabPages.Item(intPage)
                If InStr(ptrTabPage.Tag, strFolderID) > 0 Then
                    tcMain.TabPages.Remove(ptrTabPage)
                End If
            Next

            Dim i As Byte
            For Each ptrTabPage As DevExpress.XtraTab.XtraTabPage In tcMain.TabPages
                If Not ptrTabPage.Tag.ToString.StartsWith("<") Then
                    i = i + 1
                End If
            Next

            ' When no folder tab remains, the last tab is selected, the Explorer context is set,
            ' and focus moves to a fixed root node: index 2 from a DV node, index 0 from an LC
            ' node. A new folder tab is then filled.
            If i = 0 Then
                tcMain.SelectedTabPage = tcMain.TabPages.Item(tcMain.TabPages.Count - 1)
                setModuleContext("Explorer")
                Select Case trvExplorer.FocusedNode.Tag
                    Case "DV"
                        trvExplorer.SetFocusedNode(trvExplorer.Nodes.Item(2))
                    Case "LC"
                        trvExplorer.SetFocusedNode(trvExplorer.Nodes.Item(0))
                End Select
                setModuleContext("Explorer")
                FillTabPage()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Public Sub setTabPageImage()
        Try
            ' Fixed views get a fixed image from the image lists; folder tabs copy the state image
            ' of the focused tree node, with blnRedrawTh raised only while that assignment runs.
            If tcMain.SelectedTabPage.Tag.ToString.StartsWith("<") Then
                Select Case tcMain.SelectedTabPage.Tag.ToString

                    Case "<Task In>"
                        tcMain.SelectedTabPage.Image = imglstTaskAttributes.Images.Item(6)
                    Case "<Task Out>"
                        tcMain.SelectedTabPage.Image = imglstTaskAttributes.Images.Item(7)
                    Case "<Personal>"
                        tcMain.SelectedTabPage.Image = imglstTaskAttributes.Images.Item(8)
                    Case "<Search>"
                        tcMain.SelectedTabPage.Image = imgMenu.Images.Item(21)
                End Select
            Else
                blnRedrawTh = True
                tcMain.SelectedTabPage.ImageIndex = trvExplorer.FocusedNode.StateImageIndex
                blnRedrawTh = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Shared by the toolbar, main menu and both popup menus. The focused node is remembered first
    ''' so that it can be restored if the delete fails, and blnDelFromMain stays True only for the
    ''' length of the delete.
    ''' </summary>
    Private Sub tbtnDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDelete.ItemClick, mnuDelete.ItemClick, popDeleteGrid.ItemClick, popDeleteTree.ItemClick
        Dim prvNode As TreeListNode
        Try
            prvNode = trvExplorer.FocusedNode

            blnDelFromMain = True
            DeleteEvent()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' A delete started from the tree puts focus back on preNode.
            If Not blnClickOnGrid Then
                trvExplorer.SetFocusedNode(preNode)
            End If
            ' After a successful delete started from the grid, focus returns to the tree and the
            ' menus are recomputed: by MenuOnKeyUp on the Search tab, by MenuEnableDisable under a
            ' DV root. The grid flag is then cleared.
            If blnDeleteFailed = False Then
                If blnClickOnGrid Then
                    objMain.trvExplorer.Focus()
                    If tcMain.SelectedTabPage.Tag = "<Search>" Then
                        MenuOnKeyUp(Nothing, "S")
                    ElseIf objMain.trvExplorer.FocusedNode.RootNode.Tag = "DV" Then
                        objMain.MenuEnableDisable(trvExplorer.FocusedNode.Tag, "S", "0", "0", "T", "E", "N")
                    End If
                    blnClickOnGrid = False
                End If
                If objMain.trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                    objMain.trvExplorer.Focus()
                    MenuOnKeyUp(trvExplorer.FocusedNode, "E")
                End If
            End If

            ' After a failed delete, the failure flag is reset for the next command, and focus
            ' returns to the node captured at entry when there is one.
            If blnDeleteFailed = True Then
                blnDeleteFailed = False
                If Not prvNode Is Nothing Then
                    trvExplorer.FocusedNode = prvNode
                End If
            End If
            blnDelFromMain = False
        End Try
    End Sub


    Public Sub DeleteEvent()
        Dim objFile As New clsFile
        Try
            ' The Explorer module always deletes through clsFile.Delete(False). In Search, a grid
            ' selection uses Delete(True); otherwise a saved-search node whose tag is above zero
            ' is removed after confirmation.
            If strModule = "Explorer" Then
                objFile.Delete(False)
            ElseIf strModule = "Search" Then
                If blnClickOnGrid = True Then
                    objFile.Delete(True)

                ElseIf trvSearch.FocusedNode.Tag > 0 Then
                    If (XtraMessageBox.Show(Message("A14") + " saved search?", strDVTitle.ToString, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes) Then
                        ' The saved search and its profile rows are both deleted by SSNO before
                        ' the tree node is removed.
                        objDB.cmdExecuteNonQuery("Delete from SAVESEARCH Where SSNO ='" & Replace(CStr(trvSearch.FocusedNode.Tag), "'", "''") & "'", Nothing, Nothing)
                        objDB.cmdExecuteNonQuery("Delete from SSPROFILE where SSNO='" & Replace(CStr(trvSearch.FocusedNode.Tag), "'", "''") & "'", Nothing, Nothing)
                        Dim trvnode As DevExpress.XtraTreeList.Nodes.TreeListNode
                        trvnode = trvSearch.FocusedNode
                        trvSearch.Nodes.Remove(trvnode)
                        trvSearch.Refresh()
                    End If
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            objFile = Nothing
        End Try
    End Sub

    Private Sub tbtnCut_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnCut.ItemClick, mnuCut.ItemClick, popCutTree.ItemClick
        Try
            blnDragOrCopy = False
            strCutorCopy = "Cut"
            If blnClickOnGrid = True Then
                ' cutNode holds the focused node itself when the cut came from the grid, and the
                ' parent of the focused node when it came from the tree.
                cutNode = trvExplorer.FocusedNode
            Else
                cutNode = trvExplorer.FocusedNode.ParentNode
            End If

            clsFile.FileCutOrCopy(trvExplorer.FocusedNode)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            If Not blnClickOnGrid Then
                trvExplorer.SetFocusedNode(preNode)
            End If
        End Try
    End Sub

    Private Sub tbtnCopy_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnCopy.ItemClick, mnucopy.ItemClick, popCopyTree.ItemClick
        Try
            blnDragOrCopy = False
            strCutorCopy = "Copy"

            clsFile.FileCutOrCopy(trvExplorer.FocusedNode)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            If Not blnClickOnGrid Then
                trvExplorer.SetFocusedNode(preNode)
            End If
        End Try
    End Sub

    Private Sub tbtnPaste_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPaste.ItemClick, popPasteGridBlank.ItemClick, mnuPaste.ItemClick, popPasteTree.ItemClick
        Try
            ' Pending window messages are handled before the paste starts.
            Application.DoEvents()
            ' blnClickOnGrid is False while FilePaste runs and is set back to True afterwards if
            ' it was True. If FilePaste throws, the flag stays False.
            Dim ptrbintree As Boolean = blnClickOnGrid
            blnClickOnGrid = False
            clsFile.FilePaste()
            If ptrbintree = True Then blnClickOnGrid = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Public Sub RefreshTree(ByVal trvnode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Try
            ' Only trees under the DV root are refreshed; resetting bolnode makes RefreshTree1
            ' reload the start node's children on its first pass.
            If trvnode.RootNode.Tag = "DV" Then
                bolnode = False
                RefreshTree1(trvnode)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Public Sub RefreshTree1(ByVal trvnode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim trvnode1 As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            ' Only the outermost call reloads here. The recursive call further down is made right
            ' after its own addChildNode, so no node is reloaded twice.
            If bolnode = False Then
                bolnode = True
                addChildNode(trvnode)
            End If

            For Each trvnode1 In trvnode.Nodes
                ' Folder nodes (tag "FD…") get state image 19 when checked out by the current
                ' user, 15 when checked out by someone else, and 0 otherwise.
                If Mid(trvnode1.Tag, 1, 2) = "FD" Then
                    If IsCheckOut(trvnode1.Tag) Then
                        If IsCheckoutByMe(trvnode1.Tag) Then
                            trvnode1.StateImageIndex = 19
                        Else
                            trvnode1.StateImageIndex = 15
                        End If
                    Else
                        trvnode1.StateImageIndex = 0
                    End If
                End If

                ' Three cases per child. With no loaded children, only HasChildren is recomputed
                ' (drawer "DR" nodes look it up by their Path column, others by tag). When
                ' collapsed with loaded children, those are dropped so they reload on expand. When
                ' expanded, it is reloaded and walked recursively.
                If trvnode1.FirstNode Is Nothing Then
                    If trvnode1.Tag.ToString.Substring(0, 2) = "DR" Then
                        trvnode1.HasChildren = clsTree.HasFolderDocs(trvnode1("Path"))
                    Else
                        trvnode1.HasChildren = clsTree.HasFolderDocs(trvnode1.Tag)
                    End If
                ElseIf trvnode1.Expanded = False And Not trvnode1.FirstNode Is Nothing Then
                    trvnode1.Nodes.Clear()
                    trvnode1.HasChildren = clsTree.HasFolderDocs(trvnode1.Tag)

                ElseIf Not trvnode1.FirstNode Is Nothing And trvnode1.Expanded = True Then
                    addChildNode(trvnode1)
                    RefreshTree1(trvnode1)
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub addChildNode(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim rdrDataReader As FbDataReader
        Try
            Dim bolstring As Boolean
            ' Children are read by folder tag for FD nodes, by column 1 for DR nodes, and by
            ' "Docsvault" for the DV root. For the root, the name is taken from reader column 3
            ' instead of column 0.
            If node.Tag.ToString.Substring(0, 2) = "FD" Then
                rdrDataReader = objtree.ChildFolderDocs(node.Tag)
            ElseIf node.Tag.ToString.Substring(0, 2) = "DR" Then
                rdrDataReader = objtree.ChildFolderDocs(node(1))
            ElseIf node.Tag = "DV" Then
                rdrDataReader = objtree.ChildFolderDocs("Docsvault")
                bolstring = True
            End If
            Dim Items As New ArrayList
            ' Walks the existing children backwards so deletion is index-safe. Children that still
            ' exist keep their tags in Items, and the others are removed from the tree.
            For j As Int16 = node.Nodes.Count - 1 To 0 Step -1
                If objtree.nodeExists(node.Nodes(j).Tag) Then
                    Items.Add(node.Nodes(j).Tag)
                Else
                    trvExplorer.DeleteNode(node.Nodes(j))
                End If
            Next
            Dim strTempName As String
            Do While rdrDataReader.Read
                If bolstring Then
                    strTempName = rdrDataReader(3)
                Else
                    strTempName = rdrDataReader(0)
                End If

                ' Rows whose id (column 0) is already a child are skipped, so only new entries are
                ' appended and the existing nodes keep their expansion state.
                If Not Items.Contains(rdrDataReader(0)) Then
                    Dim ChildFolderCol As New ArrayList
                    Dim ChildFileCol As New ArrayList
                    ChildFolderCol.Clear()
                    ChildFileCol.Clear()
                    Dim ptrtreeNode As TreeListNode
                    If rdrDataReader(0).ToString.Substring(0, 2) = "DR" Then
                        Dim intIcon As Int16
                        ' Drawer nodes take their icon id from the drawer table and store reader
                        ' column 3 in their Path column.
                        intIcon = objDB.cmdExecuteScalar("Select iconid from drawer where drawerid='" & Replace(CStr(rdrDataReader(0)), "'", "''") & "'", False)
                        ptrtreeNode = trvExplorer.AppendNode(New Object() {rdrDataReader(1)}, node.Id, -1, intIcon, intIcon)
                        ptrtreeNode.Tag = rdrDataReader(0)
                        ptrtreeNode.HasChildren = clsTree.HasFolderDocs(rdrDataReader(0))
                        ptrtreeNode("Path") = rdrDataReader(3)

                    Else
                        Dim StateIndex As Int16
                        If IsCheckOut(rdrDataReader("DFID")) Then
                            If IsCheckoutByMe(rdrDataReader("DFID")) = True Then
                                StateIndex = 19
                            Else
                                StateIndex = 15
                            End If
                        Else
                            StateIndex = 0
                        End If

                        ptrtreeNode = trvExplorer.AppendNode(New Object() {rdrDataReader(1)}, node.Id, -1, StateIndex, StateIndex)
                        ptrtreeNode.Tag = rdrDataReader(0)
                        ptrtreeNode.HasChildren = clsTree.HasFolderDocs(rdrDataReader(0))
                        ' Column 1 of a folder node is its parent's column 1, a backslash, then
                        ' its own id. For example, a parent value "DR01" and id "FD07" give
                        ' "DR01\FD07".
                        ptrtreeNode(1) = node(1) & "\" & rdrDataReader(0)
                    End If

                End If
            Loop
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
        ' The reader is closed after the Try block, so it is also closed when an exception was
        ' caught and logged.
        If Not rdrDataReader Is Nothing Then rdrDataReader.Close()
    End Sub


End Class
End Namespace
