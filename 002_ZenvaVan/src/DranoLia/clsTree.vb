' Builds and fills a DevExpress tree list on the main form with two top-level branches. The
' Docsvault branch gets its drawers and folders from Firebird stored procedures. The Local
' Computer branch gets its Desktop, My Documents, My Computer and My Network Places children from
' the file system, WMI and the Shell32 namespace. The Init methods create the root nodes, and each
' fill method appends one level of children under the node it is given, reading back the Tag or
' path value stored on that node. Icons are state-image indexes into the main image list, which is
' grown together with iconCombo and IconArrayMain so one index means the same entry in all three.
' Except in fillIconCollection, which swallows them silently, exceptions are logged and shown only
' when Show_Error is set, and are never rethrown.
Imports DevExpress.XtraTreeList.Nodes
Imports System.Windows.Forms

'-------------------------------------------------------------------------------
'< Summary>
'  Class Name   : clsTree
'  Description  : This class uses to view the localcomputer, docsvault structure and explorer.
'< /Summary>
'-------------------------------------------------------------------------------

Namespace DranoLia
''' <summary>
''' folImagelist stays Nothing until InitMainNodeDV or InitMainNodeLC assigns the main image list to
''' it, so getSpecialIcon works only after one of them has run.
''' </summary>
Public Class clsTree

    'Variable decalration
    Public folImagelist As ImageList

#Region "Docsvault initial declaration"

    '-------------------------------------------------------------------------------
    '< Summary>
    '  Procedure Name   : InitMainNodeDV
    '  Description  : This procedure uses to initialize Docsvault Folder
    '  Parameters    :
    '  Returns       : 
    '< /Summary>
    '-------------------------------------------------------------------------------

    Public Sub InitMainNodeDV()
        ' Creates the single top-level Docsvault node; its drawers and folders are not added here
        ' but by Filldrawer and FillFolder when they are called for it.
        Dim nodeParent As TreeListNode

        Try
            'Take treeview control default imagelist and assign to Our explorer object treeview control
            folImagelist = objMain.imglstMain
            ' Every node icon in this class is a state image: AppendNode's last argument is the
            ' state image index, and the image and select image indexes are always passed as -1.
            objMain.trvExplorer.StateImageList = folImagelist
            ' BeginUnboundLoad and EndUnboundLoad bracket the node additions so the tree list is
            ' not refreshed after each appended node; most fill methods below use the same
            ' pairing.
            Call objMain.trvExplorer.BeginUnboundLoad()
            'Add Docsvault representation node 
            nodeParent = objMain.trvExplorer.AppendNode(New Object() {"Docsvault"}, -1, -1, -1, 18)
            ' A parent id of -1 makes this a root node with state image 18, and both its Tag and
            ' its Path column hold DV.
            nodeParent.Tag = "DV"
            ' HasChildren True shows an expand button before any child exists, so children can be
            ' appended later on demand.
            nodeParent.HasChildren = True
            nodeParent.Item("Path") = "DV"
            ' The root is focused and recorded in preNode, which is declared outside this class,
            ' so that reference starts at this node.
            objMain.trvExplorer.SetFocusedNode(nodeParent)
            'Save parent node to previousnode in Main
            preNode = nodeParent
            nodeParent.Expanded = True
            Call objMain.trvExplorer.EndUnboundLoad()
        Catch ex As Exception
            ' Because the exception is not rethrown, a caller cannot tell whether the root node
            ' was created.
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

#End Region

#Region "Fill Specified folder Icons list"
    '-------------------------------------------------------------------------------
    '< Summary>
    '  Procedure Name   : fillIconCollection
    '  Description  : Procedure is used for Fill Specified folder Icons list
    '  Parameters   : i:shortinteger
    '  Returns       : 
    '< /Summary>
    '-------------------------------------------------------------------------------
    Private Sub fillIconCollection(ByVal i As Short)
        ' Appends one combo item whose value and image index are both i + 1, plus an empty
        ' IconArrayMain entry, so the combo and the list grow by one each; for i = 0 the item
        ' points at image 1.
        Try
            iconCombo.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", i + 1, i + 1)})
            IconArrayMain.Add("")
        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region "Get speciallfolder icon"
    '-------------------------------------------------------------------------------
    '< Summary>
    '  Procedure Name      : getSpecialIcon
    '  Description         : Procedure is used for Get speciallfolder icon
    '  Parameters          : strTag:string
    '  Returns       : Integer
    '< /Summary>
    '-------------------------------------------------------------------------------

    Public Function getSpecialIcon(ByVal strTag As String) As Integer
        ' Returns the position of strTag in IconArrayMain, which callers use directly as a state
        ' image index, adding the tag's icon on first use so later calls for the same tag reuse
        ' it.
        Dim curIconIndex As Integer
        Dim lngShellSPFolder As clsGetIcon.CSIDL

        Try
            curIconIndex = IconArrayMain.IndexOf(strTag)

            ' Only DT, MC and MN map to a shell special folder; MD is handled below through
            ' GetDefaultIcon, and any other tag leaves lngShellSPFolder at its default value.
            If strTag = "DT" Then
                lngShellSPFolder = clsGetIcon.CSIDL.DESKTOP
            ElseIf strTag = "MC" Then
                lngShellSPFolder = clsGetIcon.CSIDL.DRIVES
            ElseIf strTag = "MN" Then
                lngShellSPFolder = clsGetIcon.CSIDL.NETWORK
            End If
            'If icon not found create new one and return index
            If curIconIndex = -1 Then
                ' For a tag not yet listed, for example DT when IconArrayMain has 20 entries, the
                ' icon is appended to the image list, a combo item pointing at the last image is
                ' added, and DT lands at position 20, which is returned. This works because
                ' IconArrayMain holds one entry per image, so its positions match image indexes.
                If strTag = "MD" Then
                    folImagelist.Images.Add((clsIcon.GetDefaultIcon("::{450d8fba-ad25-11d0-98a8-0800361b1103}", 0, True)))
                Else
                    'Call GetSpecialIcon method Icon
                    folImagelist.Images.Add(clsIcon.GetSpecialIcon(lngShellSPFolder, True))
                End If
                ' iconList is the same image list as folImagelist once InitMainNodeLC has assigned
                ' both, so Count - 1 is the index of the icon just added.
                iconCombo.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", iconList.Images.Count - 1, iconList.Images.Count - 1)})
                IconArrayMain.Add(strTag)
                curIconIndex = IconArrayMain.IndexOf(strTag)
            End If
            ' If an exception occurs before this assignment, the function returns 0, the default
            ' Integer value.
            getSpecialIcon = curIconIndex
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

#End Region

#Region "local computer initial tree node declaration"
    '-------------------------------------------------------------------------------
    '< Summary>
    '  Procedure Name       : InitMainNodeLC
    '  Description          : This procedure uses to initialize localcomputer folder
    '  Parameters           : blnLC:Boolean
    '  Returns              : 
    '< /Summary>
    '-------------------------------------------------------------------------------
    Public Sub InitMainNodeLC(ByRef blnLC As Boolean)
        ' Does nothing unless blnLC is True; the argument is passed ByRef but this method never
        ' changes it.
        Try
            'if Local computer true 
            If blnLC Then
                Dim nodeParent, childNode As TreeListNode
                'Take treeview control default imagelist and assign to Our explorer object treeview control
                folImagelist = objMain.imglstMain
                ' Both fields point at the main image list, which getSpecialIcon relies on when it
                ' takes the last index from iconList.
                iconList = objMain.imglstMain
                objMain.trvExplorer.StateImageList = folImagelist
                ' The combo is seeded only while it holds fewer than 18 items, so a later call
                ' skips this step once it has 18 or more. Item 0 is added first, then one item per
                ' remaining image: with 20 images the loop runs i = 0 to 18, adds items 1 to 19,
                ' and leaves 20 combo items and 20 empty IconArrayMain entries.
                If iconCombo.Items.Count < 18 Then
                    iconCombo.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 0, 0)})
                    IconArrayMain.Add("")
                    ' The bound is Count - 2 because item 0 was already added above; with one
                    ' image the bound is -1 and the loop does not run.
                    For i As Short = 0 To CType(folImagelist.Images.Count - 2, Short)
                        Call fillIconCollection(i)
                    Next
                End If
                ' Icons stored in the drawericon table are appended only while the image list
                ' holds fewer than 28 images, so a later call skips the load once that count is
                ' reached.
                If folImagelist.Images.Count < 28 Then
                    Dim dsIcon As New DataSet
                    Dim byIcon() As Byte
                    Dim iconStream As System.IO.MemoryStream
                    dsIcon = objDB.cmdDataset("select icon from drawericon")
                    For i As Short = 0 To CType(dsIcon.Tables(0).Rows.Count - 1, Short)
                        ' Rows with a null icon are skipped and add nothing to any of the three
                        ' collections, which keeps image indexes consecutive. For example, with 26
                        ' images and two non-null rows, the new images take indexes 26 and 27, and
                        ' combo items 26 and 27 point at them.
                        If Not IsDBNull(dsIcon.Tables(0).Rows(i).Item("icon")) Then
                            byIcon = dsIcon.Tables(0).Rows(i).Item("icon")
                            iconStream = New System.IO.MemoryStream(byIcon)
                            folImagelist.Images.Add((System.Drawing.Image.FromStream(iconStream)))
                            ' The entry index is the index of the image just added.
                            iconCombo.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", folImagelist.Images.Count - 1, folImagelist.Images.Count - 1)})
                            IconArrayMain.Add("")
                        End If
                    Next
                End If
                ' The four children below are appended in one unbound load; each getSpecialIcon
                ' call may extend the image list while the load is open.
                Call objMain.trvExplorer.BeginUnboundLoad()
                'Add Localcomputer representation node 
                nodeParent = objMain.trvExplorer.AppendNode(New Object() {"Local Computer"}, -1, -1, -1, 5)
                nodeParent.Tag = "LC"
                nodeParent.HasChildren = True
                nodeParent.Item("Path") = "LC"
                'Add Desktop directory
                childNode = objMain.trvExplorer.AppendNode(New Object() {"Desktop"}, nodeParent.Id, -1, -1, getSpecialIcon("DT"))
                childNode.Tag = "DT"
                childNode.HasChildren = True
                ' The Desktop child's path is the real desktop folder, which DesktopFolder lists
                ' directly when asked for a level-1 node.
                childNode.Item("Path") = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
                'Add Mydocuenat directory
                If Environment.OSVersion.ToString = "Microsoft Windows NT 6.0.6000.0" Then
                    Dim strMyDoc As String
                    Dim strMyDocPath As String
                    strMyDoc = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                    strMyDocPath = strMyDoc.Substring(0, strMyDoc.LastIndexOf("\"))
                    childNode = objMain.trvExplorer.AppendNode(New Object() {strMyDocPath.Substring(strMyDocPath.LastIndexOf("\") + 1)}, nodeParent.Id, -1, -1, getSpecialIcon("MD"))
                    childNode.Tag = "MD"
                    childNode.HasChildren = True
                    childNode.Item("Path") = strMyDoc.Substring(0, strMyDoc.LastIndexOf("\"))
                Else
                    ' For any other version string, the node is labelled My Documents and points
                    ' at the Personal folder itself.
                    childNode = objMain.trvExplorer.AppendNode(New Object() {"My Documents"}, nodeParent.Id, -1, -1, getSpecialIcon("MD"))
                    childNode.Tag = "MD"
                    childNode.HasChildren = True
                    childNode.Item("Path") = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                End If
                'Add Mycomputer directory
                childNode = objMain.trvExplorer.AppendNode(New Object() {"My Computer"}, nodeParent.Id, -1, -1, getSpecialIcon("MC"))
                childNode.Tag = "MC"
                childNode.HasChildren = True
                ' My Computer and My Network Places store shell namespace strings rather than file
                ' paths; Mycomputer and MyNetWorkPlace do not read this value and enumerate drives
                ' and the network namespace directly.
                childNode.Item("Path") = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
                'Add NetWorkFolder directory
                childNode = objMain.trvExplorer.AppendNode(New Object() {"My Network Places"}, nodeParent.Id, -1, -1, getSpecialIcon("MN"))
                childNode.Tag = "MN"
                childNode.HasChildren = True
                childNode.Item("Path") = "::{208D2C60-3AEA-1069-A2D7-08002B30309D}"
                Call objMain.trvExplorer.EndUnboundLoad()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

#End Region

#Region "Fill Folder or drawer"

    '-------------------------------------------------------------------------------
    '< Summary>
    '  Procedure Name      : FillFolder
    '  Description         : Procedure is used for Fill Folder or drawer
    '  Parameters          : parNode:TreeListNode
    '  Returns             : 
    '< /Summary>
    '-------------------------------------------------------------------------------

    Public Shared Sub FillFolder(ByVal parNode As TreeListNode)
        ' Appends one level of Docsvault folders under parNode using SELECTDRFL with INTID 2.
        ' Because it is Shared, the only member of this class it calls is the Shared
        ' HasFolderDocs.
        Dim subSoureArray As ArrayList
        Dim subparamArray As ArrayList
        Dim dataReader As FirebirdSql.Data.FirebirdClient.FbDataReader = Nothing
        Try
            subSoureArray = New ArrayList
            ' Names in subSoureArray and values in subparamArray are added in the same order, so
            ' position n of one pairs with position n of the other: INTID, FLID, UID.
            subSoureArray.Add("INTID")
            subSoureArray.Add("FLID")
            subSoureArray.Add("UID")
            subparamArray = New ArrayList
            subparamArray.Add(2)
            ' When the Tag starts with DR, the id sent is the node's Path; otherwise it is the
            ' Tag, which for nodes created by this method is the record's first column.
            If Mid(parNode.Tag.ToString, 1, 2) = "DR" Then
                subparamArray.Add(parNode.Item("Path"))
            Else
                subparamArray.Add(parNode.Tag)
            End If
            subparamArray.Add(strUserId)
            ' Rows come back through a forward-only reader; while it is open, each row triggers
            ' further queries in IsCheckOut, IsCheckoutByMe and HasFolderDocs.
            dataReader = objDB.storeProcedureReader("SELECTDRFL", subSoureArray, subparamArray)
            Dim nodeChild As TreeListNode
            Dim iCon As Short
            Call objMain.trvExplorer.BeginUnboundLoad()
            While dataReader.Read
                ' The icon is 19 when both IsCheckOut and IsCheckoutByMe hold for the row's DFID,
                ' 15 when only IsCheckOut holds, and 0 otherwise.
                If IsCheckOut(dataReader("DFID")) Then
                    If IsCheckoutByMe(dataReader("DFID")) Then
                        iCon = 19
                    Else
                        iCon = 15
                    End If
                Else
                    iCon = 0
                End If
                ' Column 1 is the display text and column 0 becomes the Tag. The child's Path
                ' appends that id to the parent's Path with a backslash, so parent Path 7 and id
                ' 12 give 7\12.
                nodeChild = objMain.trvExplorer.AppendNode(New Object() {dataReader(1)}, parNode.Id, -1, -1, iCon)
                nodeChild.Tag = dataReader(0)
                ' The expand button for each child comes from its own DRFLCOUNT query, one per
                ' row, and shows only when that count is exactly 1.
                nodeChild.HasChildren = HasFolderDocs(dataReader(0))
                nodeChild.Item("Path") = parNode.Item("Path") & "\" & dataReader(0)
            End While
            Call objMain.trvExplorer.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        Finally
            ' The reader is closed in Finally, so it is released even when reading or node
            ' creation fails partway.
            If dataReader IsNot Nothing Then
                dataReader.Close()
            End If
            subSoureArray = Nothing
            subparamArray = Nothing
        End Try
    End Sub

#End Region

#Region "Fill drawer"

    '-------------------------------------------------------------------------------
    '< Summary>
    '  Procedure Name       : Filldrawer
    '  Description          : Procedure is used for Fill drawer
    '  Parameters           : parNode:TreeListNode
    '  Returns              : 
    '< /Summary>
    '-------------------------------------------------------------------------------

    Public Sub Filldrawer(ByVal parNode As TreeListNode)
        ' Lists drawers with INTID 1 and FLID 0; unlike FillFolder the query does not depend on
        ' parNode, which only decides where the nodes are attached.
        Dim subSoureArray As ArrayList
        Dim subparamArray As ArrayList
        Dim dataReader As FirebirdSql.Data.FirebirdClient.FbDataReader = Nothing
        Try
            subSoureArray = New ArrayList
            subSoureArray.Add("INTID")
            subSoureArray.Add("FLID")
            subSoureArray.Add("UID")
            subparamArray = New ArrayList
            subparamArray.Add(1)
            subparamArray.Add(0)
            subparamArray.Add(strUserId)
            dataReader = objDB.storeProcedureReader("SELECTDRFL", subSoureArray, subparamArray)
            Dim nodeChild As TreeListNode
            Call objMain.trvExplorer.BeginUnboundLoad()
            While dataReader.Read
                ' Each drawer's Iconid column is used directly as a state image index, so it must
                ' fall within the images already in the list.
                nodeChild = objMain.trvExplorer.AppendNode(New Object() {dataReader("DFNAME")}, parNode.Id, -1, -1, (CInt(dataReader("Iconid"))))
                ' The Tag holds DFID and the Path holds Folderid; for a Tag starting with DR,
                ' FillFolder later sends that Path as the folder id.
                nodeChild.Tag = dataReader("DFID")
                nodeChild.HasChildren = HasFolderDocs(dataReader("Folderid"))
                nodeChild.Item("Path") = dataReader("Folderid")
            End While
            Call objMain.trvExplorer.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        Finally
            If dataReader IsNot Nothing Then
                dataReader.Close()
            End If
            subSoureArray = Nothing
            subparamArray = Nothing
        End Try
    End Sub

#End Region

#Region "check foldercontains files or not"

    '-------------------------------------------------------------------------------
    '< Summary>
    '  Procedure Name      : HasFolderDocs
    '  Description         : Procedure is used for check foldercontains files or not
    '  Parameters          : strId:String
    '  Returns             : Boolean
    '< /Summary>
    '-------------------------------------------------------------------------------

    Public Shared Function HasFolderDocs(ByVal strId As String) As Boolean
        ' Runs DRFLCOUNT with INTID 2 for strId and returns True only when the first column of the
        ' first row equals 1. No row leaves the count at 0, so counts of 0 and 2 both give False,
        ' and an exception also yields False.
        Try
            Dim intCount As Short
            Dim dataReader As FirebirdSql.Data.FirebirdClient.FbDataReader
            Dim subSoureArray As New ArrayList
            subSoureArray.Add("INTID")
            subSoureArray.Add("FLID")
            subSoureArray.Add("UID")
            Dim subparamArray As New ArrayList
            subparamArray.Add("2")
            subparamArray.Add(strId)
            subparamArray.Add(strUserId)
            dataReader = objDB.storeProcedureReader("DRFLCOUNT", subSoureArray, subparamArray)
            If dataReader.Read Then
                intCount = dataReader(0)
            End If
            dataReader.Close()
            Return IIf(intCount = 1, True, False)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Function

#End Region

#Region "Add desktop foder sub folder in Directory"

    '-------------------------------------------------------------------------------
    '< Summary>
    '  Procedure Name           : DesktopFolder
    '  Description              : Procedure is used to Add desktop foder sub folder in Directory
    '  Parameters               : parNode:TreeListNode
    '  Returns                  : 
    '< /Summary>
    '-------------------------------------------------------------------------------

    Public Sub DesktopFolder(ByVal parNode As TreeListNode)
        Try
            Dim strFolders() As String
            Dim nodeChild As TreeListNode

            ' Level 1 is the Desktop node directly under Local Computer, so it lists the desktop
            ' folder itself; deeper nodes list the path stored on the node.
            If parNode.Level = 1 Then
                strFolders = IO.Directory.GetDirectories(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
            Else
                strFolders = IO.Directory.GetDirectories(parNode.Item("Path"))
            End If
            Dim di As System.IO.DirectoryInfo
            Call objMain.trvExplorer.BeginUnboundLoad()
            Dim strFolder As String
            For Each strFolder In strFolders
                di = New IO.DirectoryInfo(strFolder)
                ' When the Explorer Advanced Hidden value under HKLM is 2, folders whose
                ' attributes equal exactly Hidden plus Directory (2 + 16 = 18) or ReadOnly plus
                ' Hidden plus Directory (1 + 2 + 16 = 19) are left out. The test is exact
                ' equality, so a hidden folder that also carries another flag, such as Archive, is
                ' still listed. The registry key is reopened for every folder.
                If Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced").GetValue("Hidden") = 2 Then
                    If (di.Attributes <> System.IO.FileAttributes.Hidden + System.IO.FileAttributes.Directory) And (di.Attributes <> System.IO.FileAttributes.ReadOnly + System.IO.FileAttributes.Directory + System.IO.FileAttributes.Hidden) Then
                        nodeChild = objMain.trvExplorer.AppendNode(New Object() {strFolder.Substring(strFolder.LastIndexOf("\") + 1)}, parNode.Id, -1, -1, 0)
                        ' Subfolders keep the DT tag of their branch and store their full path in
                        ' the second column. HasFolder sets the expand button by listing the
                        ' folder's own subdirectories.
                        nodeChild.Tag = "DT"
                        nodeChild.HasChildren = HasFolder(strFolder)
                        nodeChild(1) = strFolder
                    End If
                Else
                    nodeChild = objMain.trvExplorer.AppendNode(New Object() {strFolder.Substring(strFolder.LastIndexOf("\") + 1)}, parNode.Id, -1, -1, 0)
                    nodeChild.Tag = "DT"
                    nodeChild.HasChildren = HasFolder(strFolder)
                    nodeChild(1) = strFolder
                End If
            Next
            Call objMain.trvExplorer.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

#End Region

#Region "Add sub foder in Directory"

    '-------------------------------------------------------------------------------
    '< Summary>
    '  Procedure Name       : MydocumentFolder
    '  Description          : Procedure is used to Add sub foder in Directory
    '  Parameters           : parNode:TreeListNode
    '  Returns              : 
    '< /Summary>
    '-------------------------------------------------------------------------------

    Public Sub MydocumentFolder(ByVal parNode As TreeListNode)
        Try
            Dim strFolders() As String
            Dim nodeChild As TreeListNode

            ' At level 1 this lists the same folder the My Documents node points at: the parent of
            ' Personal under the tested OS version string, and Personal itself otherwise.
            If parNode.Level = 1 Then
                If Environment.OSVersion.ToString = "Microsoft Windows NT 6.0.6000.0" Then
                    Dim strMyDoc As String
                    strMyDoc = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                    strFolders = IO.Directory.GetDirectories(strMyDoc.Substring(0, strMyDoc.LastIndexOf("\")))
                Else
                    strFolders = IO.Directory.GetDirectories(Environment.GetFolderPath(Environment.SpecialFolder.Personal))
                End If
            Else
                strFolders = IO.Directory.GetDirectories(parNode.Item("Path"))
            End If
            Dim di As System.IO.DirectoryInfo
            Call objMain.trvExplorer.BeginUnboundLoad()
            Dim strFolder As String
            For Each strFolder In strFolders
                di = New IO.DirectoryInfo(strFolder)
                If Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced").GetValue("Hidden") = 2 Then
                    ' Besides the two hidden-attribute exclusions shared with DesktopFolder, one
                    ' further attribute value is excluded here, and that check applies even when
                    ' the registry test is not 2.
                    If ((di.Attributes <> "&H2416") And _
                        (di.Attributes <> System.IO.FileAttributes.Hidden + System.IO.FileAttributes.Directory) And _
                        (di.Attributes <> System.IO.FileAttributes.ReadOnly + System.IO.FileAttributes.Hidden + System.IO.FileAttributes.Directory)) Then
                        nodeChild = objMain.trvExplorer.AppendNode(New Object() {strFolder.Substring(strFolder.LastIndexOf("\") + 1)}, parNode.Id, -1, -1, 0)
                        nodeChild.Tag = "MD"
                        nodeChild.HasChildren = HasFolder(strFolder)
                        nodeChild(1) = strFolder
                    End If
                Else
                    If (di.Attributes <> "&H2416") Then
                        nodeChild = objMain.trvExplorer.AppendNode(New Object() {strFolder.Substring(strFolder.LastIndexOf("\") + 1)}, parNode.Id, -1, -1, 0)
                        nodeChild.Tag = "MD"
                        nodeChild.HasChildren = HasFolder(strFolder)
                        nodeChild(1) = strFolder
                    End If
                End If
            Next
            Call objMain.trvExplorer.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

#End Region

#Region "Show myComputer folders"

    '-------------------------------------------------------------------------------
    '< Summary>
    '  Procedure Name          : Mycomputer
    '  Description             : Procedure is used to Show myComputer folders
    '  Parameters              : parNode:TreeListNode
    '  Returns                 : 
    '< /Summary>
    '-------------------------------------------------------------------------------

    Public Sub Mycomputer(ByVal parNode As TreeListNode)
        ' Adds one node per logical drive, labelled with its root such as C:\ and tagged MC.
        ' HasChildren is set True without checking contents, so even an empty or not-ready drive
        ' shows an expand button.
        Dim nodeChild As TreeListNode
        Try
            Dim strFolder As String()
            objMain.trvExplorer.BeginUnboundLoad()
            strFolder = IO.Directory.GetLogicalDrives
            Dim strDrive As String
            Dim strDriveInfo As String
            For Each strDrive In strFolder
                ' GetDriveType receives the first two characters of the root, for example C: from
                ' C:\, and makes one WMI query per drive.
                strDriveInfo = GetDriveType(Mid(strDrive, 1, 2))
                Select Case strDriveInfo
                    Case "0"

                    Case "1"
                    Case "2"
                    Case "3"
                    Case "4"
                    Case "5"
                    Case "6"
                End Select
                ' The drive icon comes from GetLocalIcon, and the full root string goes into the
                ' second column.
                nodeChild = objMain.trvExplorer.AppendNode(New Object() {strDrive}, parNode.Id, -1, -1, GetLocalIcon(strDrive))
                nodeChild.Tag = "MC"
                nodeChild(1) = strDrive
                nodeChild.HasChildren = True
            Next
            Call objMain.trvExplorer.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

#End Region

#Region "MyComputerFolder"

    '-------------------------------------------------------------------------------
    '< Summary>
    '  Procedure Name     : MyComputerFolder
    '  Description        : Procedure is used to display the MyComputer fodlers
    '  Parameters         : parNode:TreeListNode
    '  Returns            : 
    '< /Summary>
    '-------------------------------------------------------------------------------

    Public Sub MyComputerFolder(ByVal parNode As TreeListNode)
        ' Lists the subfolders of the value in parNode's Path column, tagging each MC and storing
        ' its full path in the second column.
        Try
            Dim strFolders() As String
            Dim nodeChild As TreeListNode
            strFolders = IO.Directory.GetDirectories(parNode.Item("Path"))
            Dim di As System.IO.DirectoryInfo
            Call objMain.trvExplorer.BeginUnboundLoad()
            Dim strFolder As String
            For Each strFolder In strFolders
                di = New IO.DirectoryInfo(strFolder)
                If Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced").GetValue("Hidden") = 2 Then
                    If ((di.Attributes <> "&H2416") And _
                        (di.Attributes <> System.IO.FileAttributes.Hidden + System.IO.FileAttributes.Directory) And _
                        (di.Attributes <> System.IO.FileAttributes.ReadOnly + System.IO.FileAttributes.Hidden + System.IO.FileAttributes.Directory)) Then
                        ' System Volume Information is skipped by a case-insensitive name
                        ' comparison in both branches, whatever the hidden-folder setting.
                        If StrComp(System.IO.Path.GetFileName(strFolder), "System Volume Information", vbTextCompare) <> 0 Then
                            nodeChild = objMain.trvExplorer.AppendNode(New Object() {strFolder.Substring(strFolder.LastIndexOf("\") + 1)}, parNode.Id, -1, -1, 0)
                            nodeChild.HasChildren = HasFolder(strFolder)
                            nodeChild.Tag = "MC"
                            nodeChild(1) = strFolder
                        End If
                    End If
                Else
                    If (StrComp(System.IO.Path.GetFileName(strFolder), "System Volume Information", vbTextCompare) <> 0) Then
                        nodeChild = objMain.trvExplorer.AppendNode(New Object() {strFolder.Substring(strFolder.LastIndexOf("\") + 1)}, parNode.Id, -1, -1, 0)
                        nodeChild.HasChildren = HasFolder(strFolder)
                        nodeChild.Tag = "MC"
                        nodeChild(1) = strFolder
                    End If
                End If
            Next
            Call objMain.trvExplorer.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

#End Region

#Region "GetMoethod for get info from selected system"

    '-------------------------------------------------------------------------------
    '< Summary>
    '  Procedure Name         : GetDriveType
    '  Description            : Procedure is used to Get Info of selected Drive
    '  Parameters             : DriveLetter:string
    '  Returns                : String
    '< /Summary>
    '-------------------------------------------------------------------------------

    Public Function GetDriveType(ByVal DriveLetter As String) As String
        ' Reads DriveType from the WMI Win32_LogicalDisk instance whose DeviceID is DriveLetter,
        ' for example C:, and returns it as a string. On any failure, such as a letter with no
        ' matching disk, it logs and returns Nothing.
        Try
            Dim driveTyplet As String
            Dim driveInfo As System.Management.ManagementObject
            driveInfo = New System.Management.ManagementObject("win32_logicaldisk.deviceid=""" + DriveLetter + """")
            driveInfo.Get()
            driveTyplet = driveInfo.Item("DriveType").ToString
            Return driveTyplet
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Function

#End Region

#Region "Check folder contain subfolder or not"

    '-------------------------------------------------------------------------------
    '< Summary>
    '  Procedure Name   : HasFolder
    '  Description      : Procedure is used to Check folder contain subfolder or not
    '  Parameters       : strfolder:string
    '  Returns          : Boolean
    '< /Summary>
    '-------------------------------------------------------------------------------

    Public Function HasFolder(ByVal strfolder As String) As Boolean
        ' Returns True when the folder has at least one subdirectory, while files alone do not
        ' count. A missing or unreadable folder throws inside, is logged, and yields False.
        Try
            If IO.Directory.GetDirectories(strfolder).Length > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Function

#End Region

#Region "MyNetWork places"

    '-------------------------------------------------------------------------------
    '< Summary>
    '  Procedure Name   : MyNetWorkPlace
    '  Description      : Procedure is used to show the network places
    '  Parameters       : node:TreeListNode By refference
    '  Returns          : 
    '< /Summary>
    '-------------------------------------------------------------------------------

    Public Sub MyNetWorkPlace(ByRef node As TreeListNode)
        ' Enumerates the Shell32 network namespace and appends its items under node outside any
        ' unbound load; node is passed ByRef but never reassigned.
        Dim shellFolder As New Shell32.ShellClass()
        Try
            Dim shellNetWorkFolder As Shell32.Folder
            Dim nodeNetWork As TreeListNode
            Dim fiare As Shell32.FolderItem
            shellNetWorkFolder = shellFolder.NameSpace(Shell32.ShellSpecialFolderConstants.ssfNETWORK)
            If Not (shellNetWorkFolder Is Nothing) Then
                For Each fiare In shellNetWorkFolder.Items
                    ' Items whose path starts with :: are skipped, so only items with an ordinary
                    ' path get a node.
                    If Not (fiare.Path.StartsWith("::")) Then
                        ' The icon depends on the display name: 11 for Computers Near Me, 8 for
                        ' Entire Network, and 16 for every other item. Each item gets Tag MN, its
                        ' shell path in the second column, and an expand button.
                        If fiare.Name = "Computers Near Me" Then
                            nodeNetWork = objMain.trvExplorer.AppendNode(New Object() {fiare.Name}, node.Id, -1, -1, 11)
                            nodeNetWork.Tag = "MN"
                            nodeNetWork(1) = fiare.Path
                            nodeNetWork.HasChildren = True
                        ElseIf fiare.Name = "Entire Network" Then
                            nodeNetWork = objMain.trvExplorer.AppendNode(New Object() {fiare.Name}, node.Id, -1, -1, 8)
                            nodeNetWork.Tag = "MN"
                            nodeNetWork(1) = fiare.Path
                            nodeNetWork.HasChildren = True
                        Else
                            nodeNetWork = objMain.trvExplorer.AppendNode(New Object() {fiare.Name}, node.Id, -1, -1, 16)
                            nodeNetWork.Tag = "MN"
                            nodeNetWork(1) = fiare.Path
                            nodeNetWork.HasChildren = True
                        End If
                    End If
                Next
            Else
                ' If the shell returns no network folder, a warning built from Message("A9") is
                ' shown and no node is added.
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A9"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

#End Region

#Region "NetwordSubFolder"

    '-------------------------------------------------------------------------------
    '< Summary>
    '  Procedure Name       : NetworkSubFolder
    '  Description          : Procedure is used to display the sub folder in network
    '  Parameters           : node:TreeListNode by refference, Mode:short
    '  Returns              : 
    '< /Summary>
    '-------------------------------------------------------------------------------

    Public Sub NetworkSubFolder(ByRef node As TreeListNode, ByVal Mode As Short)
        ' Opens the shell folder at the path held in node's second column, as stored by
        ' MyNetWorkPlace or an earlier call, and appends only folder items whose path contains no
        ' :: anywhere.
        Try
            Dim shellFolder As New Shell32.ShellClass()
            Dim shellNetWorkFolder As Shell32.Folder
            Dim nodeNetWork As TreeListNode
            Dim fiare As Shell32.FolderItem
            Dim icount As Short
            shellNetWorkFolder = shellFolder.NameSpace(node(1))
            If Not (shellNetWorkFolder Is Nothing) Then
                For Each fiare In shellNetWorkFolder.Items
                    If (fiare.IsFolder) AndAlso (InStr(fiare.Path, "::", vbTextCompare) = 0) Then
                        ' Mode selects the icon: 1 gives 5, 2 gives 16, and 3 gives 16 for a node
                        ' below level 2 and 0 for a node at level 2 or deeper.
                        If Mode = 1 Then
                            nodeNetWork = objMain.trvExplorer.AppendNode(New Object() {fiare.Name}, node.Id, -1, -1, 5)
                        ElseIf Mode = 2 Then
                            nodeNetWork = objMain.trvExplorer.AppendNode(New Object() {fiare.Name}, node.Id, -1, -1, 16)
                        ElseIf Mode = 3 Then
                            If node.Level >= 2 Then
                                icount = 0
                            Else
                                icount = 16
                            End If

                            nodeNetWork = objMain.trvExplorer.AppendNode(New Object() {fiare.Name}, node.Id, -1, -1, icount)
                        End If
                        ' Every child gets Tag MN, its own shell path in the second column for the
                        ' next call, and an expand button without checking its contents.
                        nodeNetWork.Tag = "MN"
                        nodeNetWork(1) = fiare.Path
                        nodeNetWork.HasChildren = True
                    End If
                Next
            Else
                ' When the path cannot be opened, the warning is Message("A9") followed by the
                ' path in single quotes and a full stop.
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A9") & "'" & node(1) & "'.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Returns an open reader over SELECTDRFL for either the drawer list or the contents of folder
    ''' strId. The caller must close the reader; the Finally block only clears the local lists and
    ''' does not touch the returned reader. On an exception the function returns Nothing.
    ''' </summary>
    Public Function ChildFolderDocs(ByVal strId As String) As FirebirdSql.Data.FirebirdClient.FbDataReader
        Dim subSoureArray As ArrayList
        Dim subparamArray As ArrayList
        Try
            subSoureArray = New ArrayList
            subparamArray = New ArrayList
            subSoureArray.Clear()
            subparamArray.Clear()
            'INTIID 1 for get drawrs
            If strId = "Docsvault" Then
                subSoureArray.Add("INTID")
                subparamArray.Add("1")
                subSoureArray.Add("FLID")
                subparamArray.Add("0")
                subSoureArray.Add("UID")
                subparamArray.Add(strUserId)
                Return (objDB.storeProcedureReader("SELECTDRFL", subSoureArray, subparamArray))
            'INTID 2 for get folders in docsvault
            Else
                subSoureArray.Add("INTID")
                subparamArray.Add("2")
                subSoureArray.Add("FLID")
                subparamArray.Add(strId)
                subSoureArray.Add("UID")
                subparamArray.Add(strUserId)
                Return (objDB.storeProcedureReader("SELECTDRFL", subSoureArray, subparamArray))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        Finally
            subSoureArray = Nothing
            subparamArray = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs DRFLCOUNT for strId and strUserId and returns True only when the count read is exactly
    ''' 1.
    ''' </summary>
    Public Function nodeExists(ByVal strId As String) As Boolean
        Dim intExists As Integer
        Dim subSoureArray As ArrayList
        Dim subparamArray As ArrayList
        Try
            subSoureArray = New ArrayList
            subparamArray = New ArrayList
            subSoureArray.Clear()
            subparamArray.Clear()
            ' Ids starting with DR use INTID 3 and all others use INTID 4. An id shorter than two
            ' characters makes Substring throw, which is caught and yields False.
            If strId.Substring(0, 2) = "DR" Then
                'INTIID 3 Check drawer exists or not
                subSoureArray.Add("INTID")
                subparamArray.Add("3")
            Else
                'INTIID 4 Check Folder exists or not
                subSoureArray.Add("INTID")
                subparamArray.Add("4")
            End If
            subSoureArray.Add("FLID")
            subparamArray.Add(strId)
            subSoureArray.Add("UID")
            subparamArray.Add(strUserId)
            Dim dataReader As FirebirdSql.Data.FirebirdClient.FbDataReader
            dataReader = objDB.storeProcedureReader("DRFLCOUNT", subSoureArray, subparamArray)
            If dataReader.Read Then
                ' A missing row or a null count leaves intExists at 0, so the result is False.
                If Not IsDBNull(dataReader(0)) Then
                    intExists = CInt(dataReader(0))
                End If
            End If
            dataReader.Close()
            Return IIf(intExists = 1, True, False)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        Finally
            subSoureArray = Nothing
            subparamArray = Nothing
            ' objDB's fbCmd is disposed in Finally after every call, whether the query succeeded
            ' or failed.
            objDB.fbCmd.Dispose()
        End Try
    End Function


End Class
End Namespace
