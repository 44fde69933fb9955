' Rebuilds the folder tree trvDir from backslash-separated folder id paths that are looked up in
' the folderstructure table through objDB, and keeps the list view lvdrfl, the path box txtPath
' and the combo imgcmbDir in step with it. FillDefaultData and setPath both grow a chain of nodes
' by appending each folder under the previous one and moving focus down. Each node keeps its
' cumulative id path in column 1 and its display path in column 2, and setPath also stores the
' security and owner ids in columns 4 and 5. Item 1 of imgcmbDir is replaced with the newly
' focused folder. The module-level values myNode, strnamepath and strfolid carry the last built
' node and the accumulated paths between handlers, and the database connection is opened on
' Activated and closed on Closed.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports System.Drawing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports GalbeRio

Partial Public Class frmOpenvault

    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True once the tree shows the default path for strID, and False when the lookup
    ''' reports "false" or any step throws. The Catch logs the exception and sets the result to
    ''' False.
    ''' </summary>
    Private Function FillDefaultData(ByVal strID As String) As Boolean
        Dim arrFolderId As String()
        Dim arrFolderName As String()
        Dim arrPath As String()
        Dim strPath As String
        Dim node As TreeListNode
        Dim i As Int16
        Try
            FillDefaultData = True
            strPath = GetPath(strID)
            ' GetPath is split at ">" into ids (part 0) and names (part 1). A result with no ">"
            ' throws on arrPath(1), and the Catch returns False for that case too.
            arrPath = strPath.Split(">")
            arrFolderName = arrPath(1).Split("\")
            arrFolderId = arrPath(0).Split("\")
            If arrFolderId(0).ToLower = "false" Then
                FillDefaultData = False
                Exit Function
            End If
            ' The tree is cleared and its top level refilled first, because every new node below
            ' is appended under whichever node is focused at that moment.
            trvDir.ClearNodes()
            FillDocsvauttOnTree()
            For i = 0 To arrFolderName.Length - 1
                If i = 0 Then
                    ' Only the first folder takes its icon from its stored ICONID, looked up as
                    ' "AUM" plus that id in IconArrayMain. Deeper folders always use image 1.
                    nidx = IconArrayMain.IndexOf("AUM" & objDB.cmdExecuteScalar("select iconid  from folderstructure where folderid ='" & Replace(arrFolderId(i), "'", "''") & "'", False))
                Else
                    nidx = 1
                End If

                ' Each node hangs under the currently focused node, and focus then moves to it, so
                ' the loop produces a nested chain rather than siblings.
                node = trvDir.AppendNode(New Object() {arrFolderName(i)}, trvDir.FocusedNode.Id, -1, -1, nidx)
                node.HasChildren = True
                node.Tag = arrFolderId(i)
                node.Item(0) = arrFolderName(i)
                If i = 0 Then
                    ' Column 1 holds the id path, column 2 the display path under "Melranex",
                    ' column 3 the root id; doubled separators are collapsed.
                    node.Item(1) = Replace("\" & arrFolderId(i), "\\", "\")
                    node.Item(2) = "Melranex" & Replace("\" & arrFolderName(i), "\\", "\")
                    node.Item(3) = arrFolderId(i)
                Else
                    ' The paths accumulate from the parent. For ids "FD1\FD2", column 1 becomes
                    ' "\FD1" on the first pass and "\FD1\FD2" on the second.
                    node.Item(1) = Replace(trvDir.FocusedNode.Item(1) & "\" & arrFolderId(i), "\\", "\")
                    node.Item(2) = Replace(trvDir.FocusedNode.Item(2) & "\" & arrFolderName(i), "\\", "\")
                End If
                trvDir.SetFocusedNode(node)
            Next i
            ' RemoveAt(1) needs at least two items already in the combo. AddRange appends at the
            ' end, so the new entry sits at index 1 only when exactly two items were present.
            imgcmbDir.Properties.Items.RemoveAt(1)
            imgcmbDir.Properties.Items.AddRange(New Object() {New ImageComboBoxItem(trvDir.FocusedNode.GetValue(0), trvDir.FocusedNode.GetValue(0), trvDir.FocusedNode.StateImageIndex)})
            imgcmbDir.SelectedIndex = 1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
            FillDefaultData = False
        End Try
    End Function

    ''' <summary>
    ''' Expands node and focuses the first child whose column-0 text equals strPath, ignoring case.
    ''' When no child matches, the focus stays where it was.
    ''' </summary>
    Private Sub SetNode(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal strPath As String)
        Dim node1 As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            node.Expanded = True
            For Each node1 In node.Nodes
                If StrComp(node1.GetDisplayText(0).ToString.ToUpper, strPath.ToUpper) = 0 Then
                    trvDir.SetFocusedNode(node1)
                    Exit Sub
                End If
            Next node1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when exactly one list item is selected. Items tagged "FD" become shortcuts, items
    ''' tagged "FL" disable the button, and any other prefix (including "DR") does nothing here.
    ''' </summary>
    Private Sub btnCreateLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateLink.Click

        Try
            If lvdrfl.SelectedItems.Count = 1 Then
                If lvdrfl.SelectedItems(0).Tag.ToString.StartsWith("FD") Then
                    If lvdrfl.SelectedItems.Item(0).Selected = True Then
                        ' Without READ rights on the selected id, the user is warned, blnPath is
                        ' cleared and no shortcut is added.
                        If FileFolderRight(CStr(lvdrfl.SelectedItems(0).Tag), modOpenvault.RIGHT.READ, Nothing) = False Then
                            XtraMessageBox.Show(Me, Message("A10"), strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                            blnPath = False
                            Exit Sub
                        End If
                        ' The button is disabled after AddShortCut runs. It stays off until a
                        ' later mouse or arrow-key selection of a folder turns it back on.
                        Me.btnCreateLink.Enabled = True
                        AddShortCut(lvdrfl.SelectedItems.Item(0).Text, CStr(lvdrfl.SelectedItems.Item(0).Tag), lvdrfl.SelectedItems.Item(0).ImageIndex)
                        Me.btnCreateLink.Enabled = False
                    End If
                ElseIf lvdrfl.SelectedItems.Item(0).Tag.ToString.StartsWith("FL") Then
                    Me.btnCreateLink.Enabled = False
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Removes itemToRemove from the shortcut bar and rewrites the stored "shortcut" value from
    ''' whatever links remain in the active group. Items tagged "DV" are never removed.
    ''' </summary>
    Private Sub RemoveShortcut()
        Try
            If Not itemToRemove Is Nothing Then
                If itemToRemove.Tag = "DV" Then Exit Sub
                itemToRemove.Dispose()
                Dim strRemove As String = ""
                ' Walking backwards while prepending keeps the original order. With tags A and B,
                ' the pass for B gives "B@", the pass for A gives "A@B@", and trimming the
                ' trailing "@" leaves "A@B".
                For k As Int16 = NavBarControl1.ActiveGroup.ItemLinks.Count - 1 To 0 Step -1
                    strRemove = NavBarControl1.ActiveGroup.ItemLinks(k).Item.Tag.ToString & "@" & strRemove
                Next
                ' When no links remain, strRemove is empty and Substring(0, -1) throws. The Catch
                ' logs it, and editXml is not called.
                strRemove = strRemove.Substring(0, strRemove.Length - 1)
                editXml("shortcut", strRemove, False)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Turns btnCreateLink on for a selected "FD" or "DR" item. An "FL" item leaves the button as
    ''' it was, and only an unselected first item turns it off.
    ''' </summary>
    Private Sub lvdrfl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvdrfl.MouseDown
        Try
            If lvdrfl.SelectedItems.Count = 0 Then Exit Sub
            If lvdrfl.SelectedItems(0).Selected Then
                If Convert.ToString(lvdrfl.SelectedItems(0).Tag).StartsWith("FD") OrElse Convert.ToString(lvdrfl.SelectedItems(0).Tag).StartsWith("DR") Then
                    Me.btnCreateLink.Enabled = True
                End If
            Else
                Me.btnCreateLink.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Re-evaluates btnCreateLink after arrow-key navigation, using the same tag prefixes as the
    ''' mouse handler. "FL" items explicitly disable it here.
    ''' </summary>
    Private Sub lvdrfl_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvdrfl.KeyUp
        Try
            If e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
                ' With no selection, SelectedItems.Item(0) throws, and the exception is logged and
                ' optionally shown.
                If lvdrfl.Items.Item(lvdrfl.SelectedItems.Item(0).Index).Selected = True Then
                    If lvdrfl.Items.Item(lvdrfl.SelectedItems.Item(0).Index).Tag.ToString.StartsWith("FD") Or lvdrfl.Items.Item(lvdrfl.SelectedItems.Item(0).Index).Tag.ToString.StartsWith("DR") Then
                        Me.btnCreateLink.Enabled = True
                    ElseIf lvdrfl.Items.Item(lvdrfl.SelectedItems.Item(0).Index).Tag.ToString.StartsWith("FL") Then
                        Me.btnCreateLink.Enabled = False
                    End If
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Hovering the list first restores tree focus to myNode, the last node built by setPath, and
    ''' then hands keyboard focus back to the list.
    ''' </summary>
    Private Sub lvdrfl_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvdrfl.MouseHover
        Try
            If Not myNode Is Nothing Then
                trvDir.FocusedNode = myNode
                trvDir.Select()
            End If
            lvdrfl.Select()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The tooltip shows the full accumulated display path, which can be longer than the box
    ''' displays.
    ''' </summary>
    Private Sub txtPath_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtPath.MouseMove
        Try
            If Not strnamepath Is Nothing Then
                txtPath.ToolTip = strnamepath
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the tree at a stored id path such as "\FDa\FDb". The root folder and each later
    ''' segment are appended as a chain, and the drawer contents of the first folder (single
    ''' segment) or the last folder (longer paths) are then loaded.
    ''' </summary>
    Public Sub setPath(ByVal strpath As String)
        Dim RootNode As TreeListNode
        Dim dsResult As New DataSet
        Dim strFName, strSecid, strOwnerid, strIcon, strPathdef As String
        Dim dsChild As DataSet
        Dim i As Int16
        Dim strQSecid, strQOwnerid As String
        Try
            trvDir.Visible = False
            Dim cnt As Int16
            RootNode = Nothing
            strIcon = ""
            strPathdef = "Melranex"
            btnOk.Enabled = True
            Dim arrPath As String()
            ' A leading "\\" or "\" is dropped so that the first split element is the root folder
            ' id.
            If strpath.StartsWith("\\") Then
                strpath = strpath.Substring(2)
            ElseIf strpath.StartsWith("\") Then
                strpath = strpath.Substring(1)
            End If


            arrPath = strpath.Split("\")
            ' Only a path exactly 10 characters long is checked with ISFILEFOLDEREXIST first. A
            ' result of "F" ends the method early.
            If Len(strpath) = 10 Then
                If objDB.cmdExecuteScalar("SELECT DBO.ISFILEFOLDEREXIST('" & Replace(arrPath(0), "'", "''") & "')", False) = "F" Then
                    Exit Sub
                End If
            End If
            ' FolderDetails returns Nothing for ids not starting with "FD", so the next line
            ' throws and the Catch handles it.
            dsResult = FolderDetails(arrPath(0))
            strFName = CStr(dsResult.Tables(0).Rows(0).Item("FOLDERNAME"))
            strSecid = CStr(dsResult.Tables(0).Rows(0).Item("SECURITYID"))
            strOwnerid = CStr(dsResult.Tables(0).Rows(0).Item("OWNERID"))
            ' The comparison with "MelraNex" is case-sensitive. Only a folder with that exact name
            ' skips adding a root node.
            If strFName <> "MelraNex" Then
                i = CShort(IconArrayMain.IndexOf("AUM" & dsResult.Tables(0).Rows(0).Item("ICONID")))
                RootNode = trvDir.AppendNode(New Object() {strFName}, node1)
                RootNode.Tag = arrPath(0)
                RootNode.Item(1) = trvDir.FocusedNode.Item(1) & "\" & RootNode.Tag
                RootNode.Item(2) = trvDir.FocusedNode.Item(2) & "\" & strFName
                RootNode.Item(4) = strSecid
                RootNode.Item(5) = strOwnerid
                RootNode.StateImageIndex = i
                RootNode.SelectImageIndex = i
                imgcmbDir.Properties.Items.RemoveAt(1)
                imgcmbDir.Properties.Items.AddRange(New Object() {New ImageComboBoxItem(strIcon, strIcon, i)})
                imgcmbDir.SelectedIndex = 1
            End If

            ' For a single segment, the root folder itself is focused and its drawer contents are
            ' loaded right away.
            If Not arrPath Is Nothing AndAlso arrPath.Length = 1 Then
                If Not RootNode Is Nothing Then
                    trvDir.FocusedNode = RootNode
                    myNode = RootNode
                End If

                strQSecid = arrPath(0)
                strIcon = strFName
                i = CShort(IconArrayMain.IndexOf("AUM" & dsResult.Tables(0).Rows(0).Item("ICONID")))
                imgcmbDir.Properties.Items.RemoveAt(1)
                imgcmbDir.Properties.Items.AddRange(New Object() {New ImageComboBoxItem(strIcon, strIcon, i)})
                imgcmbDir.SelectedIndex = 1
                FillDrawerFolders(strQSecid, strIcon, strQSecid, strSecid, strOwnerid)
            Else

                ' For longer paths, strfolid restarts at the root id, but strnamepath is appended
                ' to whatever value it already held.
                strfolid = "\" & arrPath(0)
                strnamepath = strnamepath & "\" & strFName
            End If

            Dim strFId As String = ""
            Dim strFldName As String = ""
            Dim strSSecid As String = ""
            Dim strSOwnerid As String = ""

            ' Each later segment becomes a child of the node built on the previous pass, wrapped
            ' in Begin/EndUnboundLoad. myNode is updated so the hover handlers can restore focus.
            For cnt = 1 To arrPath.Length - 1
                strFId = arrPath(cnt)
                dsChild = New DataSet()
                dsChild = FolderDetails(arrPath(cnt))
                strFldName = CStr(dsChild.Tables(0).Rows(0).Item("FOLDERNAME"))
                strSSecid = CStr(dsChild.Tables(0).Rows(0).Item("SECURITYID"))
                strSOwnerid = CStr(dsChild.Tables(0).Rows(0).Item("OWNERID"))
                i = 0
                trvDir.BeginUnboundLoad()
                trvDir.FocusedNode = RootNode
                myNode = RootNode
                RootNode = trvDir.AppendNode(New Object() {strFldName}, trvDir.FocusedNode)
                RootNode.Tag = arrPath(cnt)
                ' Under a parent tagged "0", the child starts fresh paths ("\id" and
                ' "Melranex\name") and records itself as root in column 3. Otherwise it extends
                ' the parent's paths.
                If StrComp(trvDir.FocusedNode.Tag, "0", CompareMethod.Text) <> 0 Then
                    RootNode.Item(1) = trvDir.FocusedNode.Item(1) & "\" & RootNode.Tag
                    RootNode.Item(2) = trvDir.FocusedNode.Item(2) & "\" & strFldName
                    RootNode.StateImageIndex = 0
                    RootNode.SelectImageIndex = 0
                    RootNode.Item(4) = strSSecid
                    RootNode.Item(5) = strSOwnerid
                Else
                    RootNode.Item(1) = "\" & RootNode.Tag
                    RootNode.Item(2) = "Melranex\" & strFldName
                    RootNode.Item(3) = arrPath(cnt)
                    RootNode.StateImageIndex = 0
                    RootNode.SelectImageIndex = 0
                    RootNode.Item(4) = strSSecid
                    RootNode.Item(5) = strSOwnerid
                End If
                trvDir.EndUnboundLoad()
                trvDir.SetFocusedNode(RootNode)
                myNode = RootNode
                ' txtPath is set before the current name is appended, so inside the loop it always
                ' lags one folder behind.
                Me.txtPath.Text = strnamepath
                strnamepath = strnamepath & "\" & strFldName
                strfolid = strfolid & "\" & arrPath(cnt)

            Next

            ' After the loop, both paths drop their last segment before loading the last folder.
            ' For "FDa\FDb\FDc", strfolid goes from "\FDa\FDb\FDc" to "\FDa\FDb".
            If Len(strFId) > 1 Then
                If Len(strFldName) >= 1 Then
                    imgcmbDir.Properties.Items.RemoveAt(1)
                    imgcmbDir.Properties.Items.AddRange(New Object() {New ImageComboBoxItem(strFldName, strFldName, 0)})
                    imgcmbDir.SelectedIndex = 1
                    strnamepath = strnamepath.Substring(0, strnamepath.LastIndexOf("\"))
                    strfolid = strfolid.Substring(0, strfolid.LastIndexOf("\"))
                    FillDrawerFolders(strFId, strFldName, strFId, strSSecid, strSOwnerid)
                End If
            End If
            blndra = True
            ' When the form is opened for "TASK", creating new items is disabled.
            If strOpenFor = "TASK" Then
                btnNew.Enabled = False
            Else
                btnNew.Enabled = True
            End If
            Me.txtPath.Text = strnamepath

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the folderstructure rows for an "FD" id. Any other id, or a failed query, falls
    ''' through and returns Nothing.
    ''' </summary>
    Public Function FolderDetails(ByVal strFolderID As String) As DataSet
        Dim dsResult As DataSet
        Try
            If strFolderID.StartsWith("FD") Then
                dsResult = objDB.cmdDataset("select * from folderstructure where folderid = '" & Replace(strFolderID, "'", "''") & "'")
                Return dsResult
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    Private Sub trvDir_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvDir.MouseHover
        Try
            If Not myNode Is Nothing Then
                trvDir.FocusedNode = myNode
                trvDir.Select()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub trvDir_ChangeUICues(ByVal sender As Object, ByVal e As System.Windows.Forms.UICuesEventArgs) Handles trvDir.ChangeUICues

    End Sub

    Private Sub frmOpenvault_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
    End Sub

    ''' <summary>
    ''' Checks a saved path against the current folder table. If every segment still exists and is
    ''' not flagged deleted, the input is returned unchanged, including its leading prefix.
    ''' Otherwise it returns a shorter prefix or "Melranex", and it returns Nothing if anything
    ''' throws.
    ''' </summary>
    Public Function GetPathFromRegistry(ByVal strOrignalPath As String) As String
        Dim strPath As String = ""
        Dim strOPath As String = ""
        Dim i As Integer
        Dim arrOPath As String()
        Dim bln As Boolean = False


        Try
            ' Only the "\\", "\" and "0\" prefixes are stripped. Any other input leaves strOPath
            ' empty, which splits into a single empty segment.
            If strOrignalPath.StartsWith("\\") Then
                strOPath = strOrignalPath.Substring(2)
            ElseIf strOrignalPath.StartsWith("\") Then
                strOPath = strOrignalPath.Substring(1)
            ElseIf strOrignalPath.StartsWith("0\") Then
                strOPath = strOrignalPath.Substring(2)
            End If

            arrOPath = strOPath.Split("\")
            ' The LIST right is checked only on the last segment. Without it, the result is
            ' "Melranex" before any segment is checked.
            If FileFolderRight(arrOPath(arrOPath.Length - 1), modOpenvault.RIGHT.LIST, Nothing) = False Then
                Return "Melranex"
            End If

            For i = 0 To arrOPath.Length - 1

                ' A segment counts as present only when exactly one non-deleted row matches it.
                ' The first segment that fails ends the scan.
                If objDB.cmdExecuteScalar("select count(FolderID) from folderstructure where folderid ='" & Replace(arrOPath(i).ToString, "'", "''") & "' And folderdeleteflag <> 'Y'", False) = 1 Then
                    If i <> arrOPath.Length - 1 Then
                        strPath = strPath & arrOPath(i) & "\"
                    ElseIf i = arrOPath.Length - 1 Then
                        strPath = strPath & arrOPath(i)
                    End If
                    bln = True
                Else
                    bln = False
                    Exit For
                End If
            Next
            If bln = True Then
                Return strOrignalPath
            Else
                ' When a segment is missing or deleted, the path falls back to the segments found
                ' before it, for example "A\B\C" with C deleted gives "A\B", without a leading
                ' backslash; prefixes shorter than 10 characters fall back to "Melranex".
                If Len(strPath) >= 10 Then
                    If strPath.EndsWith("\") Then
                        strPath = strPath.Substring(0, strPath.LastIndexOf("\"))
                    End If

                    Return strPath
                Else
                    Return "Melranex"
                End If
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Closing the form closes the shared connection that Activated opened.
    ''' </summary>
    Private Sub frmOpenvault_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Try
            objDB.closeConnection()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs each time the form is activated, not only on first display, so OpenConnection may be
    ''' called repeatedly.
    ''' </summary>
    Private Sub frmOpenvault_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            objDB.OpenConnection()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sorts list rows by one column in a direction fixed at construction. Column 2 is compared as
    ''' a number and every other column as text.
    ''' </summary>
    Public Class ListViewComparer
        Implements IComparer

#Region "Member Variables"
        Private m_ColumnNumber As Integer
        Private m_SortOrder As SortOrder
#End Region 'Member Variables

#Region "Constructor"
        Public Sub New(ByVal column_number As Integer, ByVal sort_order As SortOrder)
            m_ColumnNumber = column_number
            m_SortOrder = sort_order
        End Sub
#End Region 'Constructor

#Region "Compare Method"
        ' Compare the items in the appropriate column 
        ' for objects x and y.
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

            Dim item_x As ListViewItem
            Dim item_y As ListViewItem
            Dim string_x As String
            Dim string_y As String

            ' Get the objects as ListViewItems.
            item_x = CType(x, ListViewItem)
            item_y = CType(y, ListViewItem)

            ' Get the specified column's text.
            If item_x.SubItems.Count <= m_ColumnNumber Then
                string_x = ""
            Else
                string_x = item_x.SubItems(m_ColumnNumber).Text
            End If
            If item_y.SubItems.Count <= m_ColumnNumber Then
                string_y = ""
            Else
                string_y = item_y.SubItems(m_ColumnNumber).Text
            End If
            ' A size like "12 KB" loses its last three characters to become "12", so "9 KB" sorts
            ' before "12 KB" numerically instead of after it as text.
            If m_ColumnNumber = 2 AndAlso InStr(string_x, "KB") > 0 Then
                string_x = item_x.SubItems(m_ColumnNumber).Text.Substring(0, item_x.SubItems(m_ColumnNumber).Text.Length - 3)
            End If
            If m_ColumnNumber = 2 AndAlso InStr(string_y, "KB") > 0 Then
                string_y = item_y.SubItems(m_ColumnNumber).Text.Substring(0, item_y.SubItems(m_ColumnNumber).Text.Length - 3)
            End If
            ' Descending order is produced by swapping the arguments rather than negating the
            ' result.
            If m_SortOrder = SortOrder.Ascending Then
                If m_ColumnNumber = 2 Then
                    Return Comparer.Default.Compare(Val(string_x), Val(string_y))
                Else
                    Return String.Compare(string_x, string_y)
                End If
            Else
                If m_ColumnNumber = 2 Then
                    Return Comparer.Default.Compare(Val(string_y), Val(string_x))
                Else
                    Return String.Compare(string_y, string_x)
                End If
            End If
        End Function
#End Region 'Compare Method

    End Class

    Public Delegate Sub NewCabinetFolderEventHandler(ByVal blnIsFolder As Boolean, ByVal strpath As String)

End Class
