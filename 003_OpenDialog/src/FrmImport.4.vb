' Implements the browse dialog's navigation and selection logic in frmImport, using a DevExpress
' tree (trvDir) that holds the current location and a list view (lvdrfl) that shows its contents.
' Node and item tags separate virtual places ("DT", "MC", "MN", "MD", "MWN", "EN") from plain
' file-system paths, and each handler chooses its branch by tag. InitSystem builds the fixed root
' nodes. btnUp_Click moves to the parent node, refills the list through DesktopFolder,
' Childfolder, micronet and related fillers, then deletes the node it left. btnOk_Click gathers
' the selected paths into strPath and sets strNewDefaultLoc. Errors are logged with WriteLog, and
' shown only when Show_Error is set, and most fillers wrap their work in WaitCursor and
' DefaultCursorSB.
Imports System.IO
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors

Partial Public Class frmImport
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' List View control
    ''' </summary>
    ''' <param name="listarr">Array Item List</param>
    ''' <param name="blnar">Arraystyle bolvalue</param>
    ''' <remarks></remarks>
    Private Sub micronet(ByVal listarr As ArrayList, ByVal blnar As Boolean)
        ' Fills the list from a flat list in which each group name is followed by its member
        ' entries prefixed with "\\". With blnar True only group names are shown; with False only
        ' the members of the group matching the current focus are shown. Example: for
        ' {"WORKGROUP","\\PC1","\\PC2","HOME","\\PC3"}, True lists WORKGROUP and HOME, and False
        ' with focus "WORKGROUP" lists PC1 and PC2.
        Try
            Dim item As System.Windows.Forms.ListViewItem
            Dim item1 As System.Windows.Forms.ListViewItem
            Dim strFocusName As String
            Dim i, j As Int16
            ' The focus name is read before the list is cleared, and a selected list item takes
            ' precedence over the focused tree node, which is why btnUp_Click clears the selection
            ' before calling this with False.
            If Me.lvdrfl.SelectedItems.Count > 0 Then
                strFocusName = Me.lvdrfl.SelectedItems.Item(0).Text
            Else
                strFocusName = Me.trvDir.FocusedNode.GetDisplayText(0)
            End If
            Me.lvdrfl.Clear()
            WaitCursor()
            For i = 0 To listarr.Count - 1
                If blnar = True Then
                    If Not listarr.Item(i).ToString.StartsWith("\\") Then
                        ' Group rows get tag "MWN" and image 11; member entries are skipped in
                        ' this mode.
                        item = New Windows.Forms.ListViewItem(listarr.Item(i).ToString) : item.Tag = "MWN" : item.SubItems.Add("MWN1") : Me.lvdrfl.Items.Add(item) : item.ImageIndex = 11
                    End If
                Else
                    If listarr.Item(i).ToString = strFocusName Then
                        ' Members are read starting at the entry right after the match and stop at
                        ' the first entry without the "\\" prefix, meaning the next group name or
                        ' the end of the list.
                        For j = i + 1 To listarr.Count - 1
                            If Not listarr.Item(j).ToString.StartsWith("\\") Then
                                Exit For
                            End If
                            ' The shown text drops the leading "\\" ("\\PC1" shows as "PC1"),
                            ' while the tag keeps the full name.
                            item1 = New Windows.Forms.ListViewItem(listarr.Item(j).ToString.Substring(2).ToString) : item1.Tag = listarr.Item(j).ToString
                            ' "Shell" is the fourth added subitem and marks the row as a network
                            ' machine, alongside the three empty subitems.
                            item1.SubItems.Add("") : item1.SubItems.Add("") : item1.SubItems.Add("") : item1.SubItems.Add("Shell")

                            Me.lvdrfl.Items.Add(item1) : item1.ImageIndex = 5
                        Next

                    End If
                End If

            Next
            ' Column headers are rebuilt with the "EN" layout after every fill, whichever mode
            ' ran.
            CreateColumnHeaders("EN") ' Call ColumnHeader Creation
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        Finally
            ' Finally restores the cursor on the normal path and after a logged error alike.
            DefaultCursorSB()
            OptimizeMemory()
        End Try
    End Sub
    Private Sub DelNodes()
        ' Starting from the first node, this removes the first grandchild under each drive node of
        ' every "MC" child. For a child with another tag that has children, it removes that
        ' child's first child and returns at once, so later siblings are not visited.
        Try
            Dim i As Int16, k, j As Long
            WaitCursor()
            Me.trvDir.SetFocusedNode(trvDir.MoveFirst())
            ' The number of logical drives is used as the number of drive nodes under "MC". If
            ' fewer nodes are present, Nodes(k) throws and the remaining work is skipped after
            ' logging.
            i = IO.Directory.GetLogicalDrives.Length
            For j = 0 To Me.trvDir.FocusedNode.Nodes.Count - 1
                If Me.trvDir.FocusedNode.Nodes(j).Tag = "MC" Then
                    If Me.trvDir.FocusedNode.Nodes(j).HasChildren Then
                        For k = 0 To i - 1
                            If Me.trvDir.FocusedNode.Nodes(j).Nodes(k).HasChildren AndAlso _
                            Me.trvDir.FocusedNode.Nodes(j).Nodes(k).Nodes.Count > 0 Then
                                Me.trvDir.DeleteNode(Me.trvDir.FocusedNode.Nodes(j).Nodes(k).Nodes(0))
                            End If
                        Next
                    End If

                Else
                    If Me.trvDir.FocusedNode.Nodes(j).HasChildren Then
                        If Me.trvDir.FocusedNode.Nodes(j).Nodes.Count > 0 Then
                            Me.trvDir.DeleteNode(Me.trvDir.FocusedNode.Nodes(j).Nodes(0))
                        End If
                        ' Exit Sub inside Try still runs the Finally block, so the cursor is
                        ' restored here as well.
                        Exit Sub
                    End If
                End If

                If Me.trvDir.FocusedNode.Nodes(j).Tag = "MN" Then
                    If Me.trvDir.FocusedNode.Nodes(j).HasChildren Then
                        If Me.trvDir.FocusedNode.Nodes(j).Nodes.Count > 0 Then
                            Me.trvDir.DeleteNode(Me.trvDir.FocusedNode.Nodes(j).Nodes(0))
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        Finally
            DefaultCursorSB()
            OptimizeMemory()
        End Try

    End Sub

    ''' <summary>
    ''' Moves one level up: it focuses the parent of the current node, refills the list according to
    ''' the parent's tag, deletes the node just left and stores the new focus in Node1. At the
    ''' Desktop root ("DT") it returns without changes.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        ' The tree dropdown is hidden before the Try, so it closes even if navigation fails.
        Me.trvDir.Visible = False
        Try
            Dim dNode As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim strAStr As String
            Dim strNodeTag As String
            Dim strMCDrname() As String
            Dim strDrvName As String
            WaitCursor()
            strNewFolderPath = ""
            dNode = Me.trvDir.FocusedNode
            If Me.trvDir.FocusedNode.Tag = "DT" Then
                Exit Sub
            End If
            ' Focus moves to the parent before the child is deleted, so DeleteNode never removes
            ' the focused node.
            Me.trvDir.SetFocusedNode(Me.trvDir.FocusedNode.ParentNode)
            strNodeTag = Me.trvDir.FocusedNode.Tag.ToString
            Select Case strNodeTag
                Case "DT"
                    nidx = GetIconIDX("DT", "")
                    setimage("Desktop", nidx)
                    DesktopFolder()
                    Me.btnUp.Enabled = False
                    Me.btnNew.Enabled = True
                Case "MC"
                    ' A level-2 "MC" node keeps its path in column 1 and is listed as a folder. At
                    ' any other level it is My Computer itself, which is refilled by
                    ' fillmycomputer, and the child node is not deleted in that branch.
                    If Me.trvDir.FocusedNode.Level = 2 Then
                        Call Childfolder(Me.trvDir.FocusedNode.Item(1).ToString)
                        Me.trvDir.DeleteNode(dNode)
                        ' When blnfloppy is set, it is cleared, focus jumps to prvnode (or the
                        ' root when prvnode is Nothing), and the method returns before the icon
                        ' and strnamepath are updated.
                        If blnfloppy = True Then
                            blnfloppy = False
                            If prvnode Is Nothing = True Then
                                Me.trvDir.SetFocusedNode(Me.trvDir.FocusedNode.RootNode)
                            Else
                                Me.trvDir.SetFocusedNode(prvnode)
                            End If
                            DefaultCursorSB()
                            Exit Sub
                        End If
                        setimage(Me.trvDir.FocusedNode.Item(1).ToString, Me.trvDir.FocusedNode.StateImageIndex)
                        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
                        strnamepath = Me.trvDir.FocusedNode.Item(1).ToString

                    Else
                        nidx = GetIconIDX("MC", "")
                        setimage("My Computer", nidx)
                        fillmycomputer()
                        strnamepath = Me.trvDir.FocusedNode.Tag.ToString
                        Me.btnUp.Enabled = True
                        Me.btnNew.Enabled = False
                    End If
                Case "MD"
                    Dim strdn As String
                    nidx = GetIconIDX("MD", "")
                    If System.Environment.OSVersion.ToString = "Microsoft Windows NT 6.0.6000.0" Then
                        strdn = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
                        strdn = strdn.Substring(0, strdn.LastIndexOf("\"))
                        setimage(strdn.Substring(strdn.LastIndexOf("\") + 1), nidx)
                        Call Childfolder(strdn)
                    Else
                        setimage("My Documents", nidx)
                        Call Childfolder(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal))
                    End If
                    Me.trvDir.DeleteNode(dNode)
                    strnamepath = Me.trvDir.FocusedNode.Tag.ToString
                    Me.btnUp.Enabled = True
                    Me.btnNew.Enabled = True
                Case "MN"
                    Node1 = Me.trvDir.FocusedNode
                    Call mynetwork("")
                    Me.trvDir.DeleteNode(dNode)
                    Me.btnUp.Enabled = True
                    Me.btnNew.Enabled = False
                    nidx = GetIconIDX("MN", "")
                    setimage("My Network Places", nidx)
                Case "MWN"
                    Me.btnNew.Enabled = False : Me.btnUp.Enabled = True

                    ' The tree focus is kept in TempNode1. Below any node other than "Microsoft
                    ' Windows Network", the members of that group are listed. The selection is
                    ' cleared first so that micronet reads the name from the tree.
                    TempNode1 = Me.trvDir.FocusedNode
                    If Me.trvDir.FocusedNode.GetDisplayText(0) <> "Microsoft Windows Network" Then
                        Me.lvdrfl.SelectedItems.Clear()
                        micronet(gridList, False)
                        Me.trvDir.DeleteNode(dNode)
                        nidx = GetIconIDX("MN", "")
                        setimage(Me.trvDir.FocusedNode.GetDisplayText(0), nidx)
                    Else
                        Me.btnNew.Enabled = False : Me.btnUp.Enabled = True
                        micronet(gridList, True)
                        Me.trvDir.DeleteNode(dNode)
                        nidx = GetIconIDX("MN", "")
                        setimage("Microsoft Windows Network", nidx)
                    End If

                Case Else
                    ' Nodes without a known tag are resolved by display text first, then by the
                    ' "Shell" marker in the third column, and otherwise treated as a drive or
                    ' folder path.
                    If Me.trvDir.FocusedNode.GetDisplayText(0) = "Entire Network" Then
                        Call EntireNetwork()
                        Me.trvDir.DeleteNode(dNode)
                        nidx = GetIconIDX("MN", "")
                        setimage("Entire Network", nidx)
                        Me.btnNew.Enabled = False : Me.btnUp.Enabled = True
                    ElseIf Me.trvDir.FocusedNode.GetDisplayText(2) = "Shell" Then
                        ' A "Shell" node stands for a network machine, and its tag is passed to
                        ' mynetwork.
                        Call mynetwork(Me.trvDir.FocusedNode.Tag)
                        Me.trvDir.DeleteNode(dNode)

                        setimage(Me.trvDir.FocusedNode.GetDisplayText(0), Me.trvDir.FocusedNode.StateImageIndex)
                        Me.btnNew.Enabled = True : Me.btnUp.Enabled = True
                    Else
                        Me.btnNew.Enabled = True
                        strMCDrname = IO.Directory.GetLogicalDrives
                        nidx = GetIconIDX("DR", "")
                        ' The tag is compared with each logical drive root such as "C:\". A match
                        ' lists that drive and returns early, and Finally still runs after the
                        ' explicit DefaultCursorSB.
                        For Each strDrvName In strMCDrname
                            If strDrvName = Me.trvDir.FocusedNode.Tag.ToString Then
                                setimage(Me.trvDir.FocusedNode.Tag.ToString, nidx)
                                Call Childfolder(Me.trvDir.FocusedNode.Tag.ToString)
                                Me.trvDir.DeleteNode(dNode)
                                DefaultCursorSB()
                                Node1 = Me.trvDir.FocusedNode
                                Exit Sub
                            End If
                        Next

                        strAStr = Me.trvDir.FocusedNode.Tag.ToString
                        ' For an ordinary folder the label is the last path segment, e.g.
                        ' "C:\Data\Reports" gives "Reports".
                        strAStr = strAStr.Substring(strAStr.LastIndexOf("\") + 1)
                        nidx = GetIconIDX("FD", "")
                        setimage(strAStr, nidx)
                        Call Childfolder(Me.trvDir.FocusedNode.Tag.ToString)
                        Me.trvDir.DeleteNode(dNode)
                    End If
            End Select

            ' Node1 tracks the location reached by every branch that gets this far.
            Node1 = Me.trvDir.FocusedNode

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        Finally
            DefaultCursorSB()
            OptimizeMemory()
        End Try
    End Sub

    ''' <summary>
    ''' Accepts the selection. Each selected item adds one path to strPath, strNewDefaultLoc is
    ''' taken from the focused tree node, and DialogResult OK closes the modal dialog. Without a
    ''' selection the click does nothing.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Dim i As Integer
            Dim strDir As String
            If Me.lvdrfl.SelectedItems.Count > 0 Then
                WaitCursor()

                For i = 0 To Me.lvdrfl.SelectedItems.Count - 1
                    ' And does not short-circuit, so every operand, including Tag.ToString, is
                    ' evaluated. A just-created folder that is not being renamed is joined onto
                    ' strdrname, and the flag is cleared on the first match so later items use
                    ' their tag as it stands.
                    If blnNewFolderCreated = True And blnEditLable = False And strNewFolderName = Me.lvdrfl.SelectedItems.Item(i).Tag.ToString Then
                        blnNewFolderCreated = False
                        strDir = strdrname + Me.lvdrfl.SelectedItems.Item(i).Tag.ToString
                    ElseIf blnEditLable = True Then
                        ' The rename flag is cleared after one item, and that item's tag is used
                        ' directly.
                        blnEditLable = False
                        strDir = Me.lvdrfl.SelectedItems.Item(i).Tag.ToString
                    Else
                        strDir = Me.lvdrfl.SelectedItems.Item(i).Tag.ToString
                    End If
                    Try
                        ' Only "A:\" is probed, by listing its directories. If that fails, message
                        ' "A2" is shown and the method returns without setting DialogResult, so
                        ' the dialog stays open.
                        If strDir = "A:\" Then IO.Directory.GetDirectories(strDir)
                    Catch ex As Exception
                        XtraMessageBox.Show(Message("A2"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        DefaultCursorSB()
                        Exit Sub
                    End Try

                    ' The "MD" tag is replaced by the folder path that DesktopFolder stores in
                    ' subitem 4.
                    If strDir = "MD" Then
                        strDir = Me.lvdrfl.SelectedItems.Item(i).SubItems(4).Text
                    End If
                    strPath.Add(strDir)
                Next

                ' For a "Shell" machine node the default location becomes the Desktop folder.
                ' Otherwise it is the path in column 1 of the focused node.
                If Me.trvDir.FocusedNode.Item(2) Is Nothing = False Then
                    If Me.trvDir.FocusedNode.Item(2).ToString = "Shell" Then
                        strNewDefaultLoc = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
                    Else
                        strNewDefaultLoc = Me.trvDir.FocusedNode.Item(1).ToString
                    End If

                Else
                    strNewDefaultLoc = Me.trvDir.FocusedNode.Item(1).ToString
                End If

                Me.DialogResult = DialogResult.OK
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        Finally
            DefaultCursorSB()
            OptimizeMemory()
        End Try
    End Sub

    ''' <summary>
    ''' Records PrevItemNo for the clicked item and disables OK when the current tree location is a
    ''' virtual container, so those places cannot be confirmed.
    ''' </summary>
    Private Sub lvdrfl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvdrfl.MouseDown

        Try
            If Me.lvdrfl.GetItemAt(e.X, e.Y) Is Nothing = False Then
                ' ItemNo is treated as a Boolean, so any non-zero value is copied. Otherwise an
                ' item counts only if its tag has text after the last backslash: "C:\Data" counts
                ' and "C:\" does not, while a tag with no backslash such as "MD" counts whole.
                If ItemNo Then
                    PrevItemNo = ItemNo
                Else
                    If Len(Me.lvdrfl.GetItemAt(e.X, e.Y).Tag.ToString.Substring(Me.lvdrfl.GetItemAt(e.X, e.Y).Tag.ToString.LastIndexOf("\") + 1)) > 0 Then
                        PrevItemNo = Me.lvdrfl.GetItemAt(e.X, e.Y).Index
                    End If
                End If
            End If

            ' OK is only ever disabled here. Once the tag is "MN", "MC", "MWN" or "EN", the
            ' handler returns without enabling it again.
            If (Me.trvDir.FocusedNode.Tag = "MN" Or Me.trvDir.FocusedNode.Tag = "MC" Or Me.trvDir.FocusedNode.Tag = "MWN") Or Me.trvDir.FocusedNode.Tag = "EN" Then
                Me.btnOk.Enabled = False
                Exit Sub
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing a form shown with ShowDialog leaves DialogResult as Cancel, and strPath is not
        ' touched.
        Me.Close()
    End Sub

    Private Sub txtPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPath.Click
        ' Clicking the path box closes the tree dropdown.
        Me.trvDir.Visible = False
    End Sub

    Private Sub lkupFileType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkupFileType.Click
        ' Clicking the file-type lookup closes the tree dropdown as well.
        Me.trvDir.Visible = False

    End Sub

    Private Sub InitSystem()

        ' Builds the fixed root: Desktop, with My Computer, My Network Places and My Documents as
        ' children. It keeps references in ndMyComp, ndMyNetwork and ndMyDoc and leaves Desktop
        ' focused. The unbound-load bracket batches the tree updates.
        Try
            Dim dNode As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim strTPath As String
            WaitCursor()
            Me.trvDir.BeginUnboundLoad()
            nidx = GetIconIDX("DT", "")
            ' The icon index goes into the state-image slot, which btnUp_Click reads back through
            ' StateImageIndex. A parent id of -1 creates a root node.
            Node = Me.trvDir.AppendNode(New Object() {"Desktop"}, -1, -1, -1, nidx)
            Node.Tag = "DT"
            ' HasChildren is set before any children exist, so the node shows an expand button.
            Node.HasChildren = True
            Node.Item(1) = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
            Me.trvDir.SetFocusedNode(Node)

            nidx = idx
            nidx = GetIconIDX("MC", "")

            dNode = Me.trvDir.AppendNode(New Object() {"My Computer"}, Node.Id, -1, -1, nidx)
            dNode.Tag = "MC"
            dNode.HasChildren = True
            ' Column 1 holds a "::{...}" shell identifier string here, not a file-system path.
            dNode.Item(1) = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"

            InitMycomputer(dNode)
            ndMyComp = dNode
            nidx = idx
            nidx = GetIconIDX("MN", "")
            dNode = Me.trvDir.AppendNode(New Object() {"My Network Places"}, Node.Id, -1, -1, nidx)
            dNode.Tag = "MN"
            dNode.HasChildren = True
            dNode.Item(1) = "::{208D2C60-3AEA-1069-A2D7-08002B30309D}"
            ndMyNetwork = dNode
            nidx = idx
            nidx = GetIconIDX("MD", "")
            ' This uses the same version rule as btnUp_Click and DesktopFolder, so the label and
            ' path match in all three places.
            If System.Environment.OSVersion.ToString = "Microsoft Windows NT 6.0.6000.0" Then
                strTPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)

                strTPath = strTPath.Substring(0, strTPath.LastIndexOf("\"))

                dNode = Me.trvDir.AppendNode(New Object() {strTPath.Substring(strTPath.LastIndexOf("\") + 1)}, Node.Id, -1, -1, nidx)
                dNode.Item(1) = strTPath
            Else
                dNode = Me.trvDir.AppendNode(New Object() {"My Documents"}, Node.Id, -1, -1, nidx)
                dNode.Item(1) = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
            End If

            dNode.Tag = "MD"
            dNode.HasChildren = True

            ' Desktop content nodes are added after the three system nodes.
            IntiDesktopFolder(Node)
            ndMyDoc = dNode
            Me.trvDir.EndUnboundLoad()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        Finally
            DefaultCursorSB()
            OptimizeMemory()
        End Try
    End Sub
    ''' <summary>
    ''' Icon.FromHandle does not take ownership of a handle, so icon handles from SHGetFileInfo are
    ''' released through this call.
    ''' </summary>
    Private Declare Function DestroyIconHandle Lib "user32.dll" Alias "DestroyIcon" (ByVal hIcon As IntPtr) As Boolean

    Private Sub myDocument()
        ' Appends the icon of the Personal folder to imgMainList. It gets the folder's item ID
        ' list, asks SHGetFileInfo for its icon with the given flags, adds the icon, and then
        ' releases both the icon handle and the ID list.
        Try
            Dim uFlags As Integer
            Dim fInfo As SHFILEINFO
            Dim pidlMyDocument As IntPtr      'Pidl for my document
            ' The pidl is released below with the COM task allocator.
            SHGetSpecialFolderLocation(1, CSIDL.PERSONAL, pidlMyDocument) 'Getting pidl of Mydocument root
            'Getting the icon of '"My Documents" 
            uFlags = &H4709
            ' The size of the structure is passed so the shell knows how much it may fill in.
            SHGetFileInfo(pidlMyDocument, 0, fInfo, Marshal.SizeOf(fInfo), uFlags)
            imgMainList.Images.Add(System.Drawing.Icon.FromHandle(fInfo.hIcon))
            DestroyIconHandle(fInfo.hIcon)

            Marshal.FreeCoTaskMem(pidlMyDocument)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub myComputer()
        ' Follows the same sequence as myDocument for the Drives folder. Each call appends one
        ' more image to imgMainList.
        Try
            Dim hr As Integer
            Dim uFlags As Integer
            Dim fInfo As SHFILEINFO
            Dim pidlMyComputer As IntPtr        'Pidl for my computer
            'Get the Pidl of MyComputer
            hr = SHGetSpecialFolderLocation(1, CSIDL.DRIVES, pidlMyComputer)
            'Getting the icon of MyComputer
            uFlags = &H4709
            SHGetFileInfo(pidlMyComputer, 0, fInfo, Marshal.SizeOf(fInfo), uFlags)
            imgMainList.Images.Add(System.Drawing.Icon.FromHandle(fInfo.hIcon))
            DestroyIconHandle(fInfo.hIcon)
            Marshal.FreeCoTaskMem(pidlMyComputer)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
    Private Sub DesktopFolder()
        ' Shows the Desktop in the list: the three system items first, then Desktop subfolders,
        ' then files accepted by FilterExtension, then the "FD" column headers.
        Try
            Dim strDir, strfile As String
            Dim finfo As FileInfo
            Dim psize As Integer
            Dim strFileType As String
            Dim dirArr, filArr As New ArrayList()

            Dim MyDirItem As System.Windows.Forms.ListViewItem
            Dim MycomputerItem As System.Windows.Forms.ListViewItem
            Dim Mynetworkpalces As System.Windows.Forms.ListViewItem
            Dim strVDir As String = ""
            WaitCursor()
            Me.lvdrfl.Clear()

            ' This is the same version rule as in InitSystem, so the item's label and stored path
            ' agree with the tree node.
            If System.Environment.OSVersion.ToString = "Microsoft Windows NT 6.0.6000.0" Then
                strVDir = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
                strVDir = strVDir.Substring(0, strVDir.LastIndexOf("\"))

                MyDirItem = New System.Windows.Forms.ListViewItem(strVDir.Substring(strVDir.LastIndexOf("\") + 1))
            Else
                MyDirItem = New System.Windows.Forms.ListViewItem("My Documents")
            End If

            'mydocuments icon
            nidx = GetIconIDX("MD", "")
            MyDirItem.ImageIndex = nidx
            ' The item keeps the tag "MD" rather than a path, and btnOk_Click resolves it through
            ' subitem 4.
            MyDirItem.Tag = "MD"

            ' Subitem order is size, type, modified time, then path, which matches the folder and
            ' file rows added below.
            MyDirItem.SubItems.Add("")
            MyDirItem.SubItems.Add("System Folder")
            MyDirItem.SubItems.Add("")
            If System.Environment.OSVersion.ToString = "Microsoft Windows NT 6.0.6000.0" Then
                MyDirItem.SubItems.Add(strVDir)   'Get directory path  
            Else
                MyDirItem.SubItems.Add(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal))   'Get directory path  
            End If


            Me.lvdrfl.Items.Add(MyDirItem)

            ' My Computer
            nidx = GetIconIDX("MC", "")
            MycomputerItem = New System.Windows.Forms.ListViewItem("My Computer")
            MycomputerItem.ImageIndex = nidx
            MycomputerItem.Tag = "MC"
            MycomputerItem.SubItems.Add("")
            MycomputerItem.SubItems.Add("System Folder")
            MycomputerItem.SubItems.Add("")
            MycomputerItem.SubItems.Add("")
            Me.lvdrfl.Items.Add(MycomputerItem)

            ' My Network Palces
            nidx = GetIconIDX("MN", "")
            Mynetworkpalces = New System.Windows.Forms.ListViewItem("My Network Places")
            Mynetworkpalces.ImageIndex = nidx
            Mynetworkpalces.Tag = "MN"
            Mynetworkpalces.SubItems.Add("")
            Mynetworkpalces.SubItems.Add("System Folder")
            Mynetworkpalces.SubItems.Add("")
            Me.lvdrfl.Items.Add(Mynetworkpalces)
            ' If reading the Desktop throws, the three system items stay in the list and the error
            ' is logged.
            strDir = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)

            dirArr.AddRange(IO.Directory.GetDirectories(strDir)) ' Select Directories
            filArr.AddRange(IO.Directory.GetFiles(strDir))

            nidx = GetIconIDX("FD", "")
            For Each folder As String In dirArr
                ' Each folder shows its last path segment, while the full path is kept in the tag
                ' for btnOk_Click.
                Dim fd As New System.Windows.Forms.ListViewItem(folder.Substring(folder.LastIndexOf("\") + 1))
                fd.Tag = folder
                fd.SubItems.Add("") : fd.SubItems.Add("File Folder") : fd.SubItems.Add(IO.Directory.GetLastWriteTime(folder).ToString)
                fd.ImageIndex = nidx
                Me.lvdrfl.Items.Add(fd)
            Next

            For Each file As String In filArr
                strfile = file.Substring(file.LastIndexOf("\") + 1)
                ' has Extension
                If FilterExtension(strfile) Then
                    Dim fd As New System.Windows.Forms.ListViewItem(strfile)
                    fd.Tag = file
                    finfo = New FileInfo(file)
                    ' "/" divides as floating point, and the Integer assignment rounds to nearest
                    ' with ties to even: 1536 bytes gives 2, 2560 gives 2, and 300 gives 0.
                    psize = (finfo.Length / 1024)

                    ' A result of 0 is raised to 1, so small and empty files show "1 KB".
                    If psize = 0 Then
                        psize = 1
                    End If

                    fd.SubItems.Add(psize.ToString & " KB")

                    ' The type comes from the text from the last dot onward, e.g. "a.b.txt" gives
                    ' ".txt". A name without a dot is typed "File".
                    If strfile.LastIndexOf(".") <> -1 Then
                        strFileType = GetExtensionInfo(strfile.Substring(strfile.LastIndexOf(".")))
                        fd.SubItems.Add(strFileType)
                    Else
                        fd.SubItems.Add("File")
                    End If


                    fd.SubItems.Add(finfo.LastWriteTime.ToString)
                    ' The icon is looked up from the full path of the file.
                    FillIconItem(fd, finfo.FullName)
                    Me.lvdrfl.Items.Add(fd)

                End If
            Next

            ' Setting the heads for columns
            CreateColumnHeaders("FD")

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        Finally
            DefaultCursorSB()
            OptimizeMemory()
        End Try
    End Sub

End Class
