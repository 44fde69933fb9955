' Drives the browsing views of the import dialog. It fills the list view lvdrfl with drives,
' folders and files, and grows the tree trvDir with drive and folder nodes. SetFolders is the
' dispatcher: it reads the selected list row's Tag, which holds either a marker such as "DT",
' "MC", "MN", "MD" or "MWN", or a full path, and picks the fill routine to call. It then moves
' tree focus to the matching node and records that node in Node1. Each list fill clears lvdrfl
' first and calls CreateColumnHeaders last, because ListView.Clear removes columns as well as
' items. Most routines show WaitCursor while they work and call DefaultCursorSB and OptimizeMemory
' in Finally, and they log exceptions through WriteLog, showing them only when Show_Error is set.
Imports System.IO
Imports DevExpress.XtraTreeList.Nodes
Imports System.Management
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors


Partial Public Class frmImport
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Child folder"

    ''' <summary>
    ''' Lists the subfolders and then the files of strflname in lvdrfl, each row tagged with its
    ''' full path. "My Computer" is a display name and not a path, so it is rejected before any
    ''' directory call. On any failure blnfloppy is set to True.
    ''' </summary>
    Private Sub Childfolder(ByVal strflname As String)

        Dim alfiles, alChildfolder As New ArrayList
        Dim strChilddirs, strFilea As String
        Dim strFileExt, strFile As String
        Dim lvidir, lvifles As ListViewItem
        Try
            If strflname = "My Computer" Then
                Exit Sub
            End If

            ' Both listings are read before lvdrfl is cleared, so a missing or unreadable path
            ' throws here and leaves the current list on screen.
            alChildfolder.AddRange(Directory.GetDirectories(strflname))
            alfiles.AddRange(Directory.GetFiles(strflname))
            lvdrfl.Clear()
            WaitCursor()

            ' One folder icon index is fetched once and shared by every folder row.
            nidx = GetIconIDX("FD", "")

            For Each strChilddirs In alChildfolder
                ' GetAttr returns combined flags, and each test is an exact equality. A folder is
                ' skipped only if its attributes equal one of these three sums exactly, so Hidden
                ' plus Directory plus Archive still passes.
                If Not (GetAttr(strChilddirs) = vbReadOnly + vbHidden + vbDirectory) And Not (GetAttr(strChilddirs) = vbHidden + vbSystem + vbDirectory) And Not (GetAttr(strChilddirs) = vbHidden + vbDirectory) Then
                    ' The row text is the part after the last backslash, and Tag keeps the full
                    ' path for SetFolders to open.
                    lvidir = New ListViewItem(strChilddirs.Substring(strChilddirs.LastIndexOf("\") + 1))
                    lvidir.ImageIndex = nidx
                    lvidir.Tag = strChilddirs
                    ' The empty Size cell keeps Type and Modified under the right headers of the
                    ' "FD" layout.
                    lvidir.SubItems.Add("")
                    lvidir.SubItems.Add("File Folder")
                    lvidir.SubItems.Add(Directory.GetLastWriteTime(strChilddirs).ToString)
                    lvdrfl.Items.Add(lvidir)
                End If
            Next

            For Each strFile In alfiles
                ' This is exact equality too: a file is skipped only when its attributes are
                ' System alone.
                If Not GetAttr(strFile) = vbSystem Then
                    strFilea = strFile.Substring(strFile.LastIndexOf("\") + 1)
                    ' Only files pass through FilterExtension; folders are always listed.
                    If FilterExtension(strFilea) Then
                        lvifles = New ListViewItem(strFilea)
                        lvifles.Tag = strFile
                        Dim iSize As Integer
                        Dim info As New FileInfo(strFile)
                        ' The size goes to kilobytes through a decimal division, and CInt rounds
                        ' to the nearest whole number, so 1536 bytes gives 1.5, which becomes 2
                        ' KB.
                        iSize = CInt(info.Length / 1024D)
                        ' Files that round to 0, including empty files and 300-byte files, show as
                        ' 1 KB.
                        If iSize = 0 Then
                            iSize = 1
                        End If
                        lvifles.SubItems.Add(iSize.ToString + " KB")
                        ' InStr is 1-based, so a result above 0 means the name has a dot. The
                        ' extension runs from the last dot, so "a.tar.gz" looks up ".gz".
                        If InStr(strFilea, ".") > 0 Then
                            strFileExt = GetExtensionInfo(strFilea.Substring(strFilea.LastIndexOf(".")))
                            lvifles.SubItems.Add(strFileExt)
                        Else
                            lvifles.SubItems.Add("File")
                        End If
                        lvifles.SubItems.Add(info.LastWriteTime.ToString)
                        ' FillIconItem receives the full path so that it can set this row's icon.
                        FillIconItem(lvifles, info.FullName)
                        lvdrfl.Items.Add(lvifles)
                    End If
                End If
            Next
            ' The columns are added after the rows because the Clear above removed the previous
            ' ones.
            CreateColumnHeaders("FD")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
            blnfloppy = True
        Finally
            DefaultCursorSB()
            OptimizeMemory()
        End Try
    End Sub

#End Region

#Region "Fill My Computer"
    ''' <summary>
    ''' Builds one list row per logical drive, showing its type, total size and free space read
    ''' through WMI Win32_LogicalDisk.
    ''' </summary>
    Private Sub fillmycomputer()
        Dim lvdrive As ListViewItem
        Dim strLogicalDrives() As String
        Dim i As Short
        Dim dtdriveinfo As ManagementObject
        Dim strDriveType As String
        Try
            WaitCursor()
            strLogicalDrives = Directory.GetLogicalDrives()
            lvdrfl.Clear()
            For i = 0 To strLogicalDrives.Length - 1
                ' Substring(0, 2) turns a root such as "C:\" into "C:", the DeviceID form used in
                ' the object path.
                dtdriveinfo = New ManagementObject("win32_logicaldisk.deviceid='" + strLogicalDrives(i).Substring(0, 2) + "'")
                dtdriveinfo.Get()
                ' DriveType is kept as a string and compared to numbers through late-bound
                ' conversion. Codes outside 2 to 6 add no Type cell, so for those drives the size
                ' values move one column to the left.
                strDriveType = dtdriveinfo("DriveType").ToString
                lvdrive = New ListViewItem(strLogicalDrives(i))
                nidx = GetIconIDX("DR", strLogicalDrives(i))
                lvdrive.ImageIndex = nidx
                If strDriveType = 2 Then
                    lvdrive.SubItems.Add("Removable Disk")
                ElseIf strDriveType = 3 Then
                    lvdrive.SubItems.Add("Local Disk")
                ElseIf strDriveType = 4 Then
                    lvdrive.SubItems.Add("Network Drive")
                ElseIf strDriveType = 5 Then
                    lvdrive.SubItems.Add("Compact Disk")
                ElseIf strDriveType = 6 Then
                    lvdrive.SubItems.Add("RAM Disk")
                End If
                ' The Tag holds the drive root, so SetFolders' default branch can match it against
                ' Directory.GetLogicalDrives.
                lvdrive.Tag = strLogicalDrives(i)
                ' Bytes are divided by 1024^3 and rounded to two places, so 500107862016 bytes
                ' shows as "465.76  GB".
                lvdrive.SubItems.Add(Math.Round(CLng(CULng(dtdriveinfo("Size")).ToString) / 1024 ^ 3, 2).ToString + "  GB")
                lvdrive.SubItems.Add(Math.Round(CLng(CULng(dtdriveinfo("FreeSpace")).ToString) / 1024 ^ 3, 2).ToString + "  GB")
                lvdrfl.Items.Add(lvdrive)
            Next
            CreateColumnHeaders("DR")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            DefaultCursorSB()
            OptimizeMemory()
        End Try
    End Sub
#End Region

#Region "Column Headers"
    ''' <summary>
    ''' Appends the column set for the given layout flag. An unknown flag adds nothing. Calling it
    ''' without a prior Clear appends a second set beside the existing columns.
    ''' </summary>
    Private Sub CreateColumnHeaders(ByVal strFlag As String)
        Try
            Select Case strFlag
                Case "FD"
                    lvdrfl.Columns.Add("Name", 200, HorizontalAlignment.Left)
                    lvdrfl.Columns.Add("Size", 75, HorizontalAlignment.Right)
                    lvdrfl.Columns.Add("Type", 100, HorizontalAlignment.Left)
                    lvdrfl.Columns.Add("Modified", 150, HorizontalAlignment.Left)

                ' This single-column layout is used by fillMycomputerFolder.
                Case "EN"
                    lvdrfl.Columns.Add("Name", 200, HorizontalAlignment.Left)

                Case "DR"
                    lvdrfl.Columns.Add("Name", 200, HorizontalAlignment.Left)
                    lvdrfl.Columns.Add("Type", 100, HorizontalAlignment.Left)
                    lvdrfl.Columns.Add("Total Size", 100, HorizontalAlignment.Left)
                    lvdrfl.Columns.Add("Free Size", 100, HorizontalAlignment.Left)
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "Fill My Computer Folders"
    ''' <summary>
    ''' Lists the full paths of all folders and then all files under strpath. It applies no
    ''' filtering and sets no icons or dates. With one "EN" column, only the row text is visible.
    ''' </summary>
    Private Sub fillMycomputerFolder(ByVal strpath As String)
        Dim alfiles As New ArrayList
        Dim lvifles As ListViewItem
        Dim strfiles As String
        Try
            alfiles.AddRange(Directory.GetDirectories(strpath))
            alfiles.AddRange(Directory.GetFiles(strpath))
            lvdrfl.Clear()
            WaitCursor()
            For Each strfiles In alfiles
                lvifles = New ListViewItem(strfiles)
                lvifles.Tag = strfiles
                lvifles.SubItems.Add(strfiles)
                lvdrfl.Items.Add(lvifles)
            Next
            CreateColumnHeaders("EN")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            DefaultCursorSB()
            OptimizeMemory()
        End Try
    End Sub
#End Region

#Region "Initialize Desktop"
    ''' <summary>
    ''' Appends one node per subfolder under dtfnode. At tree level 1 it reads the user's Desktop
    ''' folder; deeper nodes supply their own path from column 1, which this same routine stores.
    ''' </summary>
    Public Sub IntiDesktopFolder(ByVal dtfnode As TreeListNode)
        Dim dfldirs As String()
        Dim tNode As TreeListNode
        Dim strGetDirName, strfiles As String
        Try
            If dtfnode.Level = 1 Then
                strGetDirName = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
                dfldirs = Directory.GetDirectories(strGetDirName)
            Else
                dfldirs = Directory.GetDirectories(dtfnode(1))
            End If
            ' BeginUnboundLoad and EndUnboundLoad batch the appends so the tree updates once.
            trvDir.BeginUnboundLoad()

            WaitCursor()
            nidx = GetIconIDX("FD", "")
            For Each strfiles In dfldirs
                ' The node shows only the last path segment, while Tag and column 1 both keep the
                ' full path for later lookups.
                tNode = trvDir.AppendNode(New Object() {strfiles.Substring(strfiles.LastIndexOf("\") + 1)}, dtfnode.Id, -1, -1, nidx)
                tNode.Tag = strfiles
                tNode(1) = strfiles
            Next
            trvDir.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            DefaultCursorSB()
            OptimizeMemory()
        End Try
    End Sub
#End Region

#Region "Initialize Mycomputer"
    ''' <summary>
    ''' Adds one node per logical drive under mcnode. HasChildren is set so each node shows an
    ''' expand button before its folders are loaded.
    ''' </summary>
    Public Sub InitMycomputer(ByVal mcnode As TreeListNode)
        Dim dflist As String()
        Dim tNode As TreeListNode
        Dim strfiles As String
        Dim i As Integer
        Try
            trvDir.BeginUnboundLoad()

            WaitCursor()
            dflist = Directory.GetLogicalDrives()
            For Each strfiles In dflist
                nidx = GetIconIDX("DR", strfiles)
                tNode = trvDir.AppendNode(New Object() {strfiles}, mcnode.Id, -1, -1, nidx)
                tNode.HasChildren = True
                ' The "MC" tag marks drive nodes. SetFolders searches for it and skips these nodes
                ' when matching folder paths.
                tNode.Tag = "MC"
                tNode(1) = strfiles
                i += 1
            Next
            trvDir.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            DefaultCursorSB()
            OptimizeMemory()
        End Try
    End Sub
#End Region

#Region "Set Folders"
    ''' <summary>
    ''' Opens the selected lvdrfl row. The row's Tag decides whether the desktop, the drive list, a
    ''' network view, the documents folder or a plain folder is shown. The tree focus moves to the
    ''' matching node, appending one when none exists, and the Up and New buttons are set for that
    ''' view.
    ''' </summary>
    Private Sub SetFolders()
        Dim counter As Integer
        Dim fnd1 As Integer
        Dim lvidrimg As Short
        Try
            trvDir.Visible = False
            If lvdrfl.SelectedItems.Count > 0 Then
                ' strdfid becomes the text after the last backslash of the Tag. A drive root such
                ' as "D:\" yields an empty string, and a marker such as "MC" has no backslash, so
                ' it stays whole.
                strdfid = lvdrfl.SelectedItems(0).Tag.ToString
                strdfid = strdfid.Substring(strdfid.LastIndexOf("\") + 1)
                ' The net effect is that a non-empty strNewFolderPath always wins. When it equals
                ' the Tag, the Tag is assigned, which is the same value.
                If Not strNewFolderPath.Length = 0 Then
                    If Not StrComp(lvdrfl.SelectedItems(0).Tag.ToString, strNewFolderPath) = 0 Then
                        strnamepath = strNewFolderPath
                    Else
                        strnamepath = lvdrfl.SelectedItems(0).Tag
                    End If
                Else
                    strnamepath = lvdrfl.SelectedItems(0).Tag
                End If
                lvidrimg = lvdrfl.SelectedItems(0).ImageIndex
                ' A pending blnfocus first restores tree focus to the node saved in Node1, then
                ' clears the flag.
                If blnfocus = True Then
                    trvDir.FocusedNode = Node1
                    blnfocus = False
                End If
                WaitCursor()
                Select Case lvdrfl.SelectedItems(0).Tag.ToString

                    Case "DT"
                        ' Node1 is captured before DesktopFolder runs, so it records the node that
                        ' was focused on entry.
                        Node1 = trvDir.FocusedNode
                        DesktopFolder()

                        nidx = GetIconIDX("DT", "")
                        setimage("Desktop", nidx)
                        btnUp.Enabled = False
                        btnNew.Enabled = True

                    Case "MC"
                        fillmycomputer()
                        nidx = GetIconIDX("MC", "")
                        setimage("My Computer", nidx)
                        btnUp.Enabled = True
                        btnNew.Enabled = False
                        ' Focus goes to the first root node, and its children are scanned for the
                        ' one tagged "MC", which becomes the focused node and Node1.
                        trvDir.SetFocusedNode(trvDir.MoveFirst())
                        For counter = 0 To trvDir.FocusedNode.Nodes.Count
                            If trvDir.FocusedNode.Nodes(counter).Tag = "MC" Then
                                trvDir.SetFocusedNode(trvDir.FocusedNode.Nodes(counter))
                                Node1 = trvDir.FocusedNode
                                Exit For
                            End If
                        Next

                    Case "MN"
                        Node1 = trvDir.FocusedNode
                        mynetwork("")
                        nidx = GetIconIDX("MN", "")
                        setimage("My Network Places", nidx)
                        trvDir.SetFocusedNode(trvDir.MoveFirst())
                        For counter = 0 To trvDir.FocusedNode.Nodes.Count
                            If trvDir.FocusedNode.Nodes(counter).Tag = "MN" Then
                                trvDir.SetFocusedNode(trvDir.FocusedNode.Nodes(counter))
                                Node1 = trvDir.FocusedNode
                                Exit For
                            End If
                        Next
                        btnUp.Enabled = True
                        btnNew.Enabled = False

                    Case "MD"
                        Dim tempdir As String
                        ' When the OS version string equals this exact value, the parent of the
                        ' Personal folder is listed instead. For example,
                        ' "C:\Users\name\Documents" lists "C:\Users\name" and captions it "name".
                        If System.Environment.OSVersion.ToString = "Microsoft Windows NT 6.0.6000.0" Then
                            tempdir = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                            tempdir = tempdir.Substring(0, tempdir.LastIndexOf("\"))
                            Childfolder(tempdir)
                            btnUp.Enabled = True
                            nidx = GetIconIDX("MD", "")
                            setimage(tempdir.Substring(tempdir.LastIndexOf("\") + 1), nidx)
                            trvDir.SetFocusedNode(trvDir.MoveFirst())
                            For counter = 0 To trvDir.FocusedNode.Nodes.Count
                                If trvDir.FocusedNode.Nodes(counter).Tag = "MD" Then
                                    trvDir.SetFocusedNode(trvDir.FocusedNode.Nodes(counter))
                                    Node1 = trvDir.FocusedNode
                                    Exit For
                                End If
                            Next
                        Else
                            Childfolder(Environment.GetFolderPath(Environment.SpecialFolder.Personal))
                            btnUp.Enabled = True
                            nidx = GetIconIDX("MD", "")
                            setimage("My Documents", nidx)
                            trvDir.SetFocusedNode(trvDir.MoveFirst())
                            For counter = 0 To trvDir.FocusedNode.Nodes.Count
                                If trvDir.FocusedNode.Nodes(counter).Tag = "MD" Then
                                    trvDir.SetFocusedNode(trvDir.FocusedNode.Nodes(counter))
                                    Node1 = trvDir.FocusedNode
                                    Exit For
                                End If
                            Next
                        End If

                    ' Rows with more than one subitem open that specific network item under a new
                    ' node, reusing the existing gridList. A single-column row builds a "Microsoft
                    ' Windows Network" node and fetches a fresh list through clsEntireNetwork
                    ' before calling micronet.
                    Case "MWN"
                        TempNode1 = trvDir.FocusedNode
                        If lvdrfl.SelectedItems(0).SubItems.Count > 1 Then
                            btnNew.Enabled = False
                            btnUp.Enabled = True
                            nidx = GetIconIDX("MN", "")
                            setimage(trvDir.FocusedNode.GetDisplayText(0), nidx)
                            trvDir.FocusedNode = trvDir.AppendNode(New Object() {lvdrfl.SelectedItems(0).Text}, TempNode1.Id, -1, -1, nidx)
                            trvDir.FocusedNode.HasChildren = True
                            trvDir.FocusedNode.Tag = strnamepath
                            trvDir.FocusedNode.Item(1) = strnamepath
                            Node1 = trvDir.FocusedNode
                            micronet(gridList, False)
                        Else
                            btnNew.Enabled = False
                            btnUp.Enabled = True
                            nidx = GetIconIDX("MN", "")
                            setimage("Microsoft Windows Network", nidx)
                            trvDir.FocusedNode = trvDir.AppendNode(New Object() {"Microsoft Windows Network"}, TempNode1.Id, -1, -1, nidx)
                            trvDir.FocusedNode.HasChildren = True
                            trvDir.FocusedNode.Tag = strnamepath
                            trvDir.FocusedNode.Item(1) = strnamepath
                            Node1 = trvDir.FocusedNode
                            Dim layer As New clsEntireNetwork(True)
                            gridList = New ArrayList
                            gridList = layer.EntireNetwork("Microsoft Windows Network")
                            micronet(gridList, True)
                        End If
                    ' Rows whose Tag matches no marker come here. Network rows, which have more
                    ' than four subitems, are handled first, and all others are treated as
                    ' filesystem paths.
                    Case Else
                        btnNew.Enabled = True
                        TempNode1 = trvDir.FocusedNode
                        If lvdrfl.SelectedItems(0).SubItems.Count > 4 Then
                            If lvdrfl.SelectedItems(0).Tag = "EN" Then

                                btnNew.Enabled = False
                                btnUp.Enabled = True

                                nidx = GetIconIDX("MN", "")
                                setimage("Entire Network", nidx)
                                trvDir.FocusedNode = trvDir.AppendNode(New Object() {"Entire Network"}, TempNode1.Id, -1, -1, nidx)
                                trvDir.FocusedNode.HasChildren = True
                                trvDir.FocusedNode.Tag = strnamepath
                                trvDir.FocusedNode.Item(1) = strnamepath
                                Node1 = trvDir.FocusedNode
                                EntireNetwork()
                                ' Exit Sub inside Try still runs the Finally block, so the cursor
                                ' is reset and OptimizeMemory runs.
                                Exit Sub

                            ElseIf lvdrfl.SelectedItems(0).SubItems(4).Text = "Shell" Then
                                WaitCursor()
                                setimage(strdfid, lvdrfl.SelectedItems(0).ImageIndex)
                                trvDir.FocusedNode = trvDir.AppendNode(New Object() {strdfid}, TempNode1.Id, -1, lvdrfl.SelectedItems(0).ImageIndex, lvdrfl.SelectedItems(0).ImageIndex)
                                trvDir.FocusedNode.HasChildren = True
                                trvDir.FocusedNode.Tag = strnamepath
                                trvDir.FocusedNode.Item(1) = strnamepath
                                ' Column 2 marks the node as a "Shell" node, and mynetwork then
                                ' lists the row's Tag.
                                trvDir.FocusedNode.Item(2) = "Shell"
                                Node1 = trvDir.FocusedNode
                                mynetwork(lvdrfl.SelectedItems(0).Tag)
                                DefaultCursorSB()
                                Exit Sub
                            End If
                        End If
                        Try
                            'Don't modify this.
                            If strnamepath.ToUpper = "A:\" Then Directory.GetDirectories(strnamepath)
                        Catch ex As Exception
                            ' A failing probe of drive A:\ shows message "A2" and stops before any
                            ' tree or list change.
                            XtraMessageBox.Show(Message("A2"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            DefaultCursorSB()
                            Exit Sub
                        End Try
                        ' A:\ is let through even if Directory.Exists returns False, since the
                        ' probe above already succeeded.
                        If Directory.Exists(strnamepath) Or strnamepath = "A:\" Then
                            trvDir.SetFocusedNode(trvDir.MoveFirst())
                            ' Only the first root's direct children are searched for a node whose
                            ' column 1 equals strnamepath. fnd1 records whether one was found.
                            For counter = 0 To trvDir.FocusedNode.Nodes.Count - 1
                                'Skip drive nodes, so a desktop folder named like a drive is not mistaken for it.
                                If trvDir.FocusedNode.Nodes(counter).Tag = "MC" Then
                                    Continue For
                                End If
                                If trvDir.FocusedNode.Nodes(counter)(1) = strnamepath Then
                                    trvDir.SetFocusedNode(trvDir.FocusedNode.Nodes(counter))
                                    Node1 = trvDir.FocusedNode
                                    fnd1 = fnd1 + 1
                                    Exit For
                                End If
                            Next

                            ' The folder was found at root level. A drive root gets the drive
                            ' caption; anything else gets the folder caption.
                            If fnd1 > 0 Then
                                Dim strDrives() As String
                                Dim strdfdrive As String
                                strDrives = Directory.GetLogicalDrives()
                                nidx = GetIconIDX("DR", "")
                                For Each strdfdrive In strDrives
                                    If strdfdrive = lvdrfl.SelectedItems(0).Tag.ToString Then
                                        setimage(strdfdrive, nidx)
                                        Childfolder(strnamepath)
                                        DefaultCursorSB()
                                        Exit Sub
                                    End If
                                Next
                                nidx = GetIconIDX("FD", "")
                                setimage(strdfid, nidx)
                                Childfolder(strnamepath)
                            Else
                                ' The folder was not found at root level. A drive root reuses the
                                ' matching child of the previously focused node, TempNode1, and
                                ' keeps the list row's icon; anything else gets a new child node.
                                Dim strSysdrives() As String
                                Dim strSysdrive As String
                                strSysdrives = Directory.GetLogicalDrives()
                                nidx = GetIconIDX("FD", "")
                                For Each strSysdrive In strSysdrives
                                    If strSysdrive = lvdrfl.SelectedItems(0).Tag.ToString Then
                                        trvDir.SetFocusedNode(TempNode1)
                                        If trvDir.FocusedNode.HasChildren Then
                                            For counter = 0 To trvDir.FocusedNode.Nodes.Count - 1
                                                If (trvDir.FocusedNode.Nodes(counter).Item(1)).ToString = strSysdrive Then
                                                    trvDir.SetFocusedNode(trvDir.FocusedNode.Nodes(counter))
                                                    Node1 = trvDir.FocusedNode
                                                    setimage(strSysdrive, lvidrimg)
                                                    Childfolder(strnamepath)
                                                    DefaultCursorSB()
                                                    Exit Sub
                                                End If
                                            Next
                                        End If
                                    End If
                                Next

                                ' strdfid is empty for a path that ends in a backslash, so the
                                ' full path serves as the caption instead.
                                If strdfid = "" Then
                                    setimage(strnamepath, nidx)
                                Else
                                    setimage(strdfid, nidx)
                                End If
                                trvDir.SetFocusedNode(TempNode1)
                                ' The new node stores the full path in Tag and column 1, so the
                                ' column-1 comparisons above can find it on a later visit.
                                trvDir.FocusedNode = trvDir.AppendNode(New Object() {strdfid}, TempNode1.Id, -1, -1, nidx)
                                trvDir.FocusedNode.HasChildren = True
                                trvDir.FocusedNode.Tag = strnamepath
                                trvDir.FocusedNode.Item(1) = strnamepath
                                Node1 = trvDir.FocusedNode
                                Childfolder(strnamepath)
                            End If
                            btnUp.Enabled = True
                        End If
                End Select
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            DefaultCursorSB()
            OptimizeMemory()
        End Try
    End Sub

    ''' <summary>
    ''' Entering the list hides the tree, just as SetFolders does when it starts.
    ''' </summary>
    Private Sub lvdrfl_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles lvdrfl.Enter
        trvDir.Visible = False
    End Sub


#End Region

#Region "Navigation link Process"
    ''' <summary>
    ''' Returns to the desktop view. It clears both the list and the tree and calls InitSystem
    ''' before DesktopFolder refills the list. It leaves the same button state as the "DT" case in
    ''' SetFolders.
    ''' </summary>
    Private Sub navDesktop_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles navDesktop.LinkClicked
        Try
            lvdrfl.Clear()
            trvDir.ClearNodes()
            InitSystem()
            lvdrfl.Refresh()
            DesktopFolder()
            nidx = GetIconIDX("DT", "")
            setimage("Desktop", nidx)
            btnUp.Enabled = False
            btnNew.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

End Class
