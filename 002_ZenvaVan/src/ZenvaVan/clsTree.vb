' Builds and fills the explorer tree on objMain.trvExplorer. The Init methods append fixed root
' nodes tagged WF, DV and LC, each marked HasChildren. The other methods each add one level of
' children under a parent node they are given. Children come from SELECTDRFL and its security rows
' for document folders, from WATCHFOLDER queries and the disk for watch folders, and from the file
' system, the logical drives or the Shell network namespace for local nodes. Each node carries a
' Tag naming its branch and columns such as Path, Notes and SEID, which later fills read back from
' the parent, so a parent's columns must be set before it is filled. Every method logs exceptions
' with WriteLog and shows them only when show_error is True.
Option Strict Off
Imports System.ComponentModel
Imports System.DBNull
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices.ComTypes
Imports System.IO
Imports System.Management
Imports System.StringComparer
Imports System.String
Imports Microsoft.Win32
Imports System.Security.Permissions
Imports Microsoft.VisualBasic
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports GalbeRio.ModMain


Namespace ZenvaVan
''' <summary>
''' The class keeps no fields; its instance methods and the two Shared ones (FillFolder and
''' HasFolderDocs) share state only through outside members such as objMain, IconArrayMain,
''' dsSecurityRight, preNode and strUserId.
''' </summary>
Public Class clsTree

#Region " Watch Folder"
    ''' <summary>
    ''' Adds a root tagged WF with Path WF, and under it one child tagged SW whose empty Path and
    ''' Notes of 0 are copied onward by FillWatchFolder; WatchFolder later checks RootNode.Tag = WF
    ''' to decide whether to hide the backup folder.
    ''' </summary>
    Public Sub InitWatchFolderNode()
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim WatchFolerNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            objMain.trvExplorer.BeginUnboundLoad()
            WatchFolerNode = objMain.trvExplorer.AppendNode(New Object() {"Filing Area"}, -1, -1, -1, 21)
            WatchFolerNode.Tag = "WF"
            ' HasChildren True lets the node show as expandable before any child has been
            ' appended.
            WatchFolerNode.HasChildren = True
            WatchFolerNode("Path") = "WF"

            node = objMain.trvExplorer.AppendNode(New Object() {"Collect Folders"}, WatchFolerNode.Id, -1, -1, 23)
            node.Tag = "SW"
            node.HasChildren = True
            node("Path") = ""
            ' A Notes value of 0 compares equal to False in WatchFolder, so every descendant that
            ' inherits it takes the disk listing rather than the WATCHFILEFOLDERSTRUCTURE query.
            node("Notes") = 0

            objMain.trvExplorer.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Adds the document root tagged DV, focuses and expands it, and stores it in preNode. It then
    ''' turns on ascending sort by the Folder column, so folders appended under the root list
    ''' alphabetically.
    ''' </summary>
    Public Sub InitMainNodeDV()
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode

        Try
            objMain.trvExplorer.BeginUnboundLoad()
            node = objMain.trvExplorer.AppendNode(New Object() {"Melranex"}, -1, -1, -1, 18)
            node.Tag = "DV"
            node.HasChildren = True
            node("Path") = "DV"
            ' preNode is set to the same node, so the shared variable matches the node that now
            ' has focus.
            objMain.trvExplorer.SetFocusedNode(node)
            preNode = node
            node.Expanded = True

            objMain.trvExplorer.EndUnboundLoad()
            ' Sorting is switched on after EndUnboundLoad and applies to the Folder column of the
            ' whole tree.
            objMain.trvExplorer.Columns.Item("Folder").OptionsColumn.AllowSort = True
            objMain.trvExplorer.Columns.Item("Folder").SortOrder = SortOrder.Ascending
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Returns the position of strTag in IconArrayMain, registering the tag's shell icon the first
    ''' time the tag is seen. A repeat call for the same tag adds no image, so each tag costs one
    ''' image-list entry. On an exception the function returns 0.
    ''' </summary>
    Public Function getSpecialIcon(ByVal strTag As String) As Integer
        Dim csidl As clsGetIcon.CSIDL
        Try
            ' IndexOf gives -1 for a tag that is not yet registered; that is the case handled
            ' below.
            Dim iconidx As Integer = IconArrayMain.IndexOf(strTag)
            ' Only DT, MC and MN are mapped to a CSIDL; MD instead gets its icon from a shell path
            ' through GetDefaultIcon.
            If strTag = "DT" Then
                csidl = clsGetIcon.CSIDL.DESKTOP
            ElseIf strTag = "MC" Then
                csidl = clsGetIcon.CSIDL.DRIVES
            ElseIf strTag = "MN" Then
                csidl = clsGetIcon.CSIDL.NETWORK
            End If

            If iconidx = -1 Then

                If strTag = "MD" Then
                    objMain.imglstMain.Images.Add(clsIcon.GetDefaultIcon("::{450d8fba-ad25-11d0-98a8-0800361b1103}", 0, True).ToBitmap)
                Else
                    objMain.imglstMain.Images.Add(clsIcon.GetSpecialIcon(csidl, True).ToBitmap)
                End If
                ' The matching combo item uses Count - 1 for both image indexes, so it points at
                ' the image just appended and keeps iconCombo in step with imglstMain.
                iconCombo.Items.AddRange(New imagecomboboxitem() {New imagecomboboxitem("", objMain.imglstMain.Images.Count - 1, objMain.imglstMain.Images.Count - 1)})
                ' The tag is appended and then looked up again, so the returned value is its new
                ' last position; for example, it is 4 when IconArrayMain held four entries before.
                IconArrayMain.Add(strTag)
                iconidx = IconArrayMain.IndexOf(strTag)
            End If

            Return iconidx
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function


    ''' <summary>
    ''' When BlnLC is True, adds the LC root with four children tagged DT, MD, MC and MN; when it is
    ''' False, nothing is added. DT, MC and MN get their icons from getSpecialIcon, while MD always
    ''' uses image 25. MC and MN store shell namespace strings as Path rather than directory paths.
    ''' </summary>
    Public Sub InitMainNodeLC(ByRef BlnLC As Boolean)
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim rootNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Mydocs As String
        Dim str As String
        Try
            If BlnLC = True Then
                objMain.trvExplorer.BeginUnboundLoad()
                rootNode = objMain.trvExplorer.AppendNode(New Object() {"Local Computer"}, -1, -1, -1, 5)
                rootNode.Tag = "LC"
                rootNode.HasChildren = True
                rootNode("Path") = "LC"

                ' getSpecialIcon runs inside the unbound load, so a missing image is registered at
                ' the moment this node needs its index.
                node = objMain.trvExplorer.AppendNode(New Object() {"Desktop"}, rootNode.Id, -1, -1, getSpecialIcon("DT"))
                node.Tag = "DT"
                node.HasChildren = True
                node("Path") = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)

                ' The OS string must match exactly; any other string, including a later build with
                ' the same major version, takes the Else branch.
                If System.Environment.OSVersion.ToString = "Microsoft Windows NT 6.0.6000.0" Then 'For Vista

                    str = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                    Mydocs = str.Substring(0, str.LastIndexOf("\"))
                    node = objMain.trvExplorer.AppendNode(New Object() {Mydocs.Substring(Mydocs.LastIndexOf("\") + 1)}, rootNode.Id, -1, -1, 25)
                    node.Tag = "MD"
                    node.HasChildren = True
                    ' Path is the same parent folder as Mydocs, which is the folder that
                    ' MydocumentFolder's Level 1 branch lists on this OS.
                    node("Path") = str.Substring(0, str.LastIndexOf("\"))

                Else 'For other Windows Version
                    node = objMain.trvExplorer.AppendNode(New Object() {"My Documents"}, rootNode.Id, -1, -1, 25)
                    node.Tag = "MD"
                    node.HasChildren = True
                    node("Path") = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                End If

                node = objMain.trvExplorer.AppendNode(New Object() {"My Computer"}, rootNode.Id, -1, -1, getSpecialIcon("MC"))
                node.Tag = "MC"
                node.HasChildren = True
                ' Path holds a shell namespace string, not a directory; Mycomputer does not read
                ' the parent's Path and lists the logical drives instead.
                node("Path") = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"

                node = objMain.trvExplorer.AppendNode(New Object() {"My Network Places"}, rootNode.Id, -1, -1, getSpecialIcon("MN"))
                node.Tag = "MN"
                node.HasChildren = True
                ' MyNetWorkPlace likewise ignores this Path and opens the network namespace
                ' through ssfNETWORK.
                node("Path") = "::{208D2C60-3AEA-1069-A2D7-08002B30309D}"

                objMain.trvExplorer.EndUnboundLoad()


            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Adds the document folders under parNode after checking that the user may list parNode
    ''' itself; if not, it shows message A49 and adds nothing. SELECTDRFL with INTID 2 returns the
    ''' child folders in table 0 and security rows in table 1. The security rows refresh the shared
    ''' dsSecurityRight cache before each child's own LIST right is checked.
    ''' </summary>
    Public Shared Sub FillFolder(ByVal parNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim strClosedId As New ArrayList
        Dim strKeys As ArrayList
        Dim strVals As ArrayList
        Dim drows() As DataRow
        Try
            ' The parent's SEID and OWNERID come from its columns, so parNode must have been
            ' created by a fill that set them.
            If FileFolderRight(parNode("SEID"), parNode("OWNERID"), RIGHT.LIST, Nothing, Nothing) = True Then
                strKeys = New ArrayList
                strKeys.Add("INTID")
                strKeys.Add("FLID")
                strKeys.Add("UID")

                strVals = New ArrayList
                strVals.Add(2)
                ' A parent whose Tag starts with DR sends its Path as FLID; any other parent sends
                ' its Tag, which for nodes created here is FOLDERID.
                If Mid(parNode.Tag.ToString, 1, 2) = "DR" Then
                    strVals.Add(parNode("Path"))
                Else
                    strVals.Add(parNode.Tag)
                End If
                ' Values are added in the order INTID, FLID, UID, matching the order of strKeys.
                strVals.Add(strUserId)


                Dim ds As DataSet = objDB.storeProcedureDataset("SELECTDRFL", strKeys, strVals, Nothing, Nothing, Nothing, Nothing)
                Dim drSRVals As DataTable = New DataTable
                ' Table 1 is renamed Security so it can be fetched by name and merged into
                ' dsSecurityRight under that table name.
                ds.Tables(1).TableName = "Security"
                drSRVals = ds.Tables("Security")

                ' On the first call the cache is seeded with these rows; the loop below then
                ' deletes the matches it finds, and the second Merge puts the rows back.
                If dsSecurityRight Is Nothing Then
                    dsSecurityRight = New DataSet()
                    dsSecurityRight.Merge(drSRVals)
                End If
                Dim i As Integer
                ' Each cached row that Select finds with the same SecurityID and Userid is
                ' deleted. AcceptChanges commits the deletes before Merge adds the fresh rows, so
                ' fresh rows take the place of the matched stale ones.
                For i = 0 To drSRVals.Rows.Count - 1
                    drows = dsSecurityRight.Tables(0).Select("SecurityID='" & drSRVals.Rows(i)("SecurityID") & " ' and Userid='" & drSRVals.Rows(i)("Userid") & "'")
                    If drows.Length > 0 Then
                        drows(0).Delete()
                    End If
                Next
                dsSecurityRight.Tables(0).AcceptChanges()
                dsSecurityRight.Merge(drSRVals)


                Dim strRoleID As String
                Dim iconidx As Int16
                Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode
                Dim i1 As Integer
                objMain.trvExplorer.BeginUnboundLoad()
                For i1 = 0 To ds.Tables(0).Rows.Count - 1
                    ' strClosedId holds the SEIDs already granted LIST in this call, so
                    ' FileFolderRight runs once per granted SEID. A denied SEID is not recorded
                    ' and is checked again for every row that has it.
                    If Not strClosedId.Contains(ds.Tables(0).Rows(i1).Item("SEID")) Then
                        ' Only this response's security rows for the child's SEID are passed to
                        ' FileFolderRight.
                        drows = drSRVals.Select("securityid='" & ds.Tables(0).Rows(i1).Item("SEID") & "'")
                        If Not FileFolderRight(ds.Tables(0).Rows(i1).Item("SEID"), ds.Tables(0).Rows(i1).Item("OWNERID"), RIGHT.LIST, Nothing, drows) Then
                            ' The jump lands on Next, skipping node creation for a folder the user
                            ' may not list.
                            GoTo JumpTree
                        Else
                            strClosedId.Add(ds.Tables(0).Rows(i1).Item("SEID"))
                        End If
                    End If
                    ' strRoleID chooses the icon state: 0 when CKOUT is null, 1 when CKOUT equals
                    ' strUserId, and 2 when it holds another user's id.
                    If ds.Tables(0).Rows(i1).Item("CKOUT") Is DBNull.Value Then
                        strRoleID = 0
                    Else
                        If strUserId = ds.Tables(0).Rows(i1).Item("CKOUT") Then
                            strRoleID = 1
                        Else
                            strRoleID = 2
                        End If
                    End If

                    ' The icon key is AUM followed by ICONID; for example, ICONID 7 with a null
                    ' CKOUT asks GetIconIDX for AUM7 with role 0.
                    iconidx = GetIconIDX("AUM" & ds.Tables(0).Rows(i1).Item("ICONID"), strRoleID, False)

                    node = objMain.trvExplorer.AppendNode(New Object() {ds.Tables(0).Rows(i1).Item("DFNAME")}, parNode.Id, -1, -1, iconidx)
                    node.Tag = ds.Tables(0).Rows(i1).Item("FOLDERID")
                    node.HasChildren = CBool(ds.Tables(0).Rows(i1).Item("HASCHILD"))
                    ' Path grows by one segment per level; for example, a parent Path of DV\F1 and
                    ' a FOLDERID of F2 give DV\F1\F2.
                    node("Path") = parNode("Path") & "\" & ds.Tables(0).Rows(i1).Item("FOLDERID")
                    node("Notes") = ds.Tables(0).Rows(i1).Item("NOTES")
                    ' SEID and OWNERID are stored so that a later FillFolder call on this node can
                    ' run its parent check.
                    node("SEID") = ds.Tables(0).Rows(i1).Item("SEID")
                    node("OWNERID") = ds.Tables(0).Rows(i1).Item("OWNERID")
                    node("ICONID") = ds.Tables(0).Rows(i1).Item("ICONID")

JumpTree:
                Next
                objMain.trvExplorer.EndUnboundLoad()
            Else
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        Finally
            strKeys = Nothing
            strVals = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Adds one node per WATCHFOLDER row under parNode. WatchFolerType 0 lists the user's local
    ''' folders on this computer; any other value lists global folders. For an admin that means
    ''' every non-deleted global folder, and for anyone else only folders granted to the user or to
    ''' a group the user belongs to. Each node gets image 26, HasChildren True, the parent's Notes,
    ''' and INCLUDESUBFOL stored in SEID.
    ''' </summary>
    Public Sub FillWatchFolder(ByVal parNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal WatchFolerType As Integer)
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim dsAllFolder As New DataSet
        Try
            If WatchFolerType = 0 Then 'if LocalWatchfoler
                ' Single quotes in strUserId and strComputerName are doubled before they go into
                ' the SQL literals, so a'b becomes a''b.
                dsAllFolder = objDB.cmdDataset("SELECT WFID,FOLDERNAME,FOLDERPATH,INCLUDESUBFOL FROM WATCHFOLDER WHERE USERID = '" & Strings.Replace(strUserId.ToString, "'", "''") & "' AND LOCAL_GLOBALWATCHFOLDER = " & WatchFolerType & " and ComputerName = '" & Strings.Replace(strComputerName, "'", "''") & "' order by FOLDERNAME")
            ElseIf blnIsAdmin = True Then
                ' WatchFolerType is concatenated as a number, and the admin query has no user
                ' filter.
                dsAllFolder = objDB.cmdDataset("SELECT WFID,FOLDERNAME,FOLDERPATH,INCLUDESUBFOL FROM WATCHFOLDER WHERE LOCAL_GLOBALWATCHFOLDER = " & WatchFolerType & " and WF_DELETED_MARKED='FALSE' Order by FOLDERNAME")
            Else ' If Global Watch Folder adn not admin
                ' The join yields one row per matching grant, but rows from one folder repeat the
                ' same values, and DISTINCT applies to the whole selected row, so each folder
                ' appears once. The subquery adds every group id that usergroup lists for the
                ' user.
                dsAllFolder = objDB.cmdDataset("select distinct(wf.WFID),wf.FOLDERNAME,wf.FOLDERPATH,wf.DESCRIPTION,WF.INCLUDESUBFOL from watchfolder wf join watchfoldersecurity wfs on wfs.wfid=wf.wfid where wf.LOCAL_GLOBALWATCHFOLDER = 1 and (wfs.userid='" & Strings.Replace(strUserId, "'", "''") & "'" & " or  wfs.userid in(select groupid from usergroup where userid='" & Strings.Replace(strUserId, "'", "''") & "')) and wf.WF_DELETED_MARKED='FALSE' order by FOLDERNAME")
            End If

            objMain.trvExplorer.BeginUnboundLoad()
            Dim i As Integer
            For i = 0 To dsAllFolder.Tables(0).Rows.Count - 1
                node = objMain.trvExplorer.AppendNode(New Object() {dsAllFolder.Tables(0).Rows(i).Item("FOLDERNAME")}, parNode.Id, -1, -1, 26)
                node.Tag = dsAllFolder.Tables(0).Rows(i).Item("WFID").ToString
                node.HasChildren = True
                ' Local folders keep their disk path in Path, which WatchFolder's disk listing
                ' reads; global folders store FOLDERNAME there instead.
                If WatchFolerType = 0 Then 'if LocalWatchfoler
                    node("Path") = dsAllFolder.Tables(0).Rows(i).Item("FOLDERPATH")
                Else
                    node("Path") = dsAllFolder.Tables(0).Rows(i).Item("FOLDERNAME")
                End If
                node("Notes") = parNode("Notes")
                ' Here SEID carries INCLUDESUBFOL rather than a security id; WatchFolder converts
                ' it with CBool and adds no children when it is False.
                node("SEID") = dsAllFolder.Tables(0).Rows(i).Item("INCLUDESUBFOL")
            Next
            objMain.trvExplorer.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try


    End Sub


    ''' <summary>
    ''' Adds the top-level document folders under parNode, using SELECTDRFL with INTID 1 and FLID 0.
    ''' It refreshes dsSecurityRight the same way FillFolder does and skips folders the user may not
    ''' list. Unlike FillFolder, it checks no right on parNode itself; each node's Tag is DFID and
    ''' its Path is Folderid.
    ''' </summary>
    Public Sub Filldrawer(ByVal parNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode

        Dim dsAllFolder = New DataSet
        Dim strClosedId As ArrayList
        strClosedId = New ArrayList
        Dim strKeys As ArrayList
        Dim strVals As ArrayList
        Try
            strKeys = New ArrayList

            strKeys.Add("INTID")
            strKeys.Add("FLID")
            strKeys.Add("UID")

            strVals = New ArrayList
            ' INTID 1 with FLID 0 asks SELECTDRFL for the top level. ChildFolderDocs sends the
            ' same values for "Melranex".
            strVals.Add(1)
            strVals.Add(0)
            strVals.Add(strUserId)


            ' FolderST is passed as a table name, and the loop reads one index i from both
            ' Tables("FolderST") and Tables(0). The two must therefore be the same table for a
            ' row's SEID and DFNAME to belong together.
            dsAllFolder = objDB.storeProcedureDataset("SELECTDRFL", strKeys, strVals, "FolderST", Nothing, Nothing, Nothing)
            Dim drSRVals As DataTable = New DataTable
            ' Table 1 is renamed Security, as in FillFolder.
            dsAllFolder.Tables(1).TableName = "Security"
            drSRVals = dsAllFolder.Tables("Security")

            If dsSecurityRight Is Nothing Then
                dsSecurityRight = New DataSet()
                dsSecurityRight.Merge(drSRVals)
            End If
            Dim i As Integer
            For i = 0 To drSRVals.Rows.Count - 1
                Dim drows() As DataRow
                ' This is the same cache refresh as in FillFolder: matched cached rows are
                ' deleted, the deletes are committed, and the fresh rows are merged in.
                drows = dsSecurityRight.Tables(0).Select("SecurityID='" & drSRVals.Rows(i)("SecurityID") & " ' and Userid='" & drSRVals.Rows(i)("Userid") & "'")
                If drows.Length > 0 Then
                    drows(0).Delete()
                End If
            Next
            dsSecurityRight.Tables(0).AcceptChanges()
            dsSecurityRight.Merge(drSRVals)

            objMain.trvExplorer.BeginUnboundLoad()

            For i = 0 To dsAllFolder.Tables("FolderST").rows.count - 1
                ' strClosedId works as in FillFolder: a granted SEID skips later checks, while a
                ' denied one is checked again on each row.
                If Not strClosedId.Contains(dsAllFolder.Tables(0).Rows(i).Item("SEID")) Then
                    Dim drows() As DataRow
                    drows = drSRVals.Select("securityid='" & dsAllFolder.Tables(0).Rows(i).Item("SEID") & "'")
                    If Not FileFolderRight(dsAllFolder.Tables(0).Rows(i).Item("SEID"), dsAllFolder.Tables(0).Rows(i).Item("OWNERID"), RIGHT.LIST, Nothing, drows) Then
                        GoTo JumpTree
                    Else
                        strClosedId.Add(dsAllFolder.Tables(0).Rows(i).Item("SEID"))
                    End If
                End If

                ' The icon index is the position of AUM plus Iconid in IconArrayMain, read
                ' directly rather than through GetIconIDX, so it is -1 when that key was never
                ' registered.
                node = objMain.trvExplorer.AppendNode(New Object() {dsAllFolder.Tables("FolderST").rows(i).Item("DFNAME")}, parNode.Id, -1, -1, IconArrayMain.IndexOf("AUM" & dsAllFolder.Tables("FolderST").rows(i).Item("Iconid")))
                node.Tag = dsAllFolder.Tables("FolderST").rows(i).Item("DFID")
                node.HasChildren = CBool(dsAllFolder.Tables("FolderST").rows(i).Item("HASCHILD"))
                ' Path is Folderid alone, not built from the parent; for example, Folderid F2
                ' gives Path F2 whatever parNode's Path is.
                node("Path") = dsAllFolder.Tables("FolderST").rows(i).Item("Folderid")
                node("Notes") = dsAllFolder.Tables("FolderST").rows(i).Item("NOTES")
                node("SEID") = dsAllFolder.Tables(0).Rows(i).Item("SEID")
                node("OWNERID") = dsAllFolder.Tables(0).Rows(i).Item("OWNERID")
                node("ICONID") = dsAllFolder.Tables(0).Rows(i).Item("ICONID")

JumpTree:
            Next
            objMain.trvExplorer.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        Finally
            strKeys = Nothing
            strVals = Nothing
        End Try

    End Sub


    ''' <summary>
    ''' Calls DRFLCOUNT with INTID "2" and FLID strId, and reads the first cell of the first row as
    ''' the count. With no rows the count stays 0 and the result is False.
    ''' </summary>
    Public Shared Function HasFolderDocs(ByVal strId As String) As Boolean
        Try
            Dim strKeys As ArrayList
            Dim strValues As ArrayList

            strKeys = New ArrayList
            strValues = New ArrayList

            strKeys.Add("INTID")
            strKeys.Add("FLID")
            strValues.Add("2")
            strValues.Add(strId)

            Dim dt As DataTable = objDB.storeProcedureDataTable("DRFLCOUNT", strKeys, strValues, Nothing)
            Dim iCount As Integer
            If dt.Rows.Count > 0 Then
                ' The cell is assigned to an Integer through Option Strict Off conversion; a
                ' DBNull there throws and ends in the Catch.
                iCount = dt.Rows(0).Item(0)
            End If
            dt.Dispose()

            ' True when the count is 1 or more. Any exception returns False.
            Return IIf((iCount > 0), True, False)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Lists subfolders of the Desktop for the Desktop node itself, or of parNode's Path for deeper
    ''' nodes. Each one is added as a DT node with image 0 and its full path in column 1. Hidden
    ''' folders are left out when the Explorer Hidden setting is 2.
    ''' </summary>
    Public Sub DesktopFolder(ByVal parNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            Dim foldernams() As String
            ' Level 1 is the Desktop node directly under the LC root; deeper nodes use the path
            ' stored when they were added.
            If parNode.Level = 1 Then
                foldernams = Directory.GetDirectories(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
            Else
                foldernams = Directory.GetDirectories(CStr(parNode("Path")))
            End If
            objMain.trvExplorer.BeginUnboundLoad()

            For Each foldername As String In foldernams
                Dim dirInfo As DirectoryInfo = New DirectoryInfo(foldername)

                ' The registry value is read once per folder. A missing Hidden value does not
                ' equal 2 under late binding, so the branch that shows hidden folders runs.
                If Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced").GetValue("Hidden") = 2 Then  'Dont show hidden files or folder
                    ' The whole attribute value is compared, so only folders whose attributes are
                    ' exactly Hidden|Directory or ReadOnly|Hidden|Directory are left out; a hidden
                    ' folder with any other flag is still added.
                    If (dirInfo.Attributes <> (IO.FileAttributes.Hidden Or IO.FileAttributes.Directory)) And _
                            (dirInfo.Attributes <> (IO.FileAttributes.ReadOnly Or IO.FileAttributes.Hidden Or IO.FileAttributes.Directory)) Then
                        node = objMain.trvExplorer.AppendNode(New Object() {foldername.Substring(foldername.LastIndexOf("\") + 1)}, parNode.Id, -1, -1, 0)
                        node.Tag = "DT"
                        ' HasFolder reads the subfolder's own subfolders now, so each child costs
                        ' one more directory listing; the result is False when that listing
                        ' throws.
                        node.HasChildren = HasFolder(foldername)
                        node(1) = foldername
                    End If
                Else 'Show hidden files or folder
                    node = objMain.trvExplorer.AppendNode(New Object() {foldername.Substring(foldername.LastIndexOf("\") + 1)}, parNode.Id, -1, -1, 0)
                    node.Tag = "DT"
                    node.HasChildren = HasFolder(foldername)
                    node(1) = foldername
                End If

            Next
            objMain.trvExplorer.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Works like DesktopFolder for the MD branch. At Level 1 it lists the Personal folder, or that
    ''' folder's parent when the OS string matches exactly, which is the Path InitMainNodeLC gave
    ''' the MD node. Folders whose attributes equal 9238 are left out in both branches, and the
    ''' hidden filter adds the same two exact combinations as DesktopFolder.
    ''' </summary>
    Public Sub MydocumentFolder(ByVal parNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode

        Try
            Dim foldernams() As String
            Dim mydocpath As String
            If parNode.Level = 1 Then
                If System.Environment.OSVersion.ToString = "Microsoft Windows NT 6.0.6000.0" Then 'For Vista
                    mydocpath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                    ' Drops the last segment of the Personal path, giving the same folder that
                    ' InitMainNodeLC stored as the MD node's Path on this OS.
                    foldernams = Directory.GetDirectories(mydocpath.Substring(0, mydocpath.LastIndexOf("\")))
                Else 'For other Window
                    foldernams = Directory.GetDirectories(Environment.GetFolderPath(Environment.SpecialFolder.Personal))
                End If

            Else
                foldernams = Directory.GetDirectories(CStr(parNode("Path")))
            End If
            objMain.trvExplorer.BeginUnboundLoad()

            For Each foldername As String In foldernams
                Dim dirInfo As DirectoryInfo = New DirectoryInfo(foldername)

                If Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced").GetValue("Hidden") = 2 Then  'Dont show hidden files or folder
                    If (dirInfo.Attributes <> 9238) And _
                            (dirInfo.Attributes <> (IO.FileAttributes.Hidden Or IO.FileAttributes.Directory)) And _
                            (dirInfo.Attributes <> (IO.FileAttributes.ReadOnly Or IO.FileAttributes.Hidden Or IO.FileAttributes.Directory)) Then
                        node = objMain.trvExplorer.AppendNode(New Object() {foldername.Substring(foldername.LastIndexOf("\") + 1)}, parNode.Id, -1, -1, 0)
                        node.Tag = "MD"
                        node.HasChildren = HasFolder(foldername)
                        node(1) = foldername
                    End If
                Else 'Show hidden files or folder
                    If dirInfo.Attributes <> 9238 Then
                        node = objMain.trvExplorer.AppendNode(New Object() {foldername.Substring(foldername.LastIndexOf("\") + 1)}, parNode.Id, -1, -1, 0)
                        node.Tag = "MD"
                        node.HasChildren = HasFolder(foldername)
                        node(1) = foldername
                    End If
                End If

            Next
            objMain.trvExplorer.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Adds one MC node per logical drive, captioned with the drive root such as C:\. The root is
    ''' also stored in column 1, and HasChildren is set True without checking for folders. parNode's
    ''' Path is not read.
    ''' </summary>
    Public Sub Mycomputer(ByVal parNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode

        Try
            objMain.trvExplorer.BeginUnboundLoad()
            Dim foldernams As String()
            foldernams = Directory.GetLogicalDrives()

            For Each drive As String In foldernams
                GetDriveType(Mid(drive, 1, 2))
                node = objMain.trvExplorer.AppendNode(New Object() {drive}, parNode.Id, -1, -1, GetLocalIcon(drive))
                node.Tag = "MC"
                node(1) = drive
                node.HasChildren = True
            Next
            objMain.trvExplorer.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the subfolders of parNode's Path as MC nodes, storing each full path in column 1.
    ''' System Volume Information is always skipped. When hidden folders are off, the same 9238 and
    ''' exact hidden checks as MydocumentFolder apply first.
    ''' </summary>
    Public Sub MyComputerFolder(ByVal parNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            Dim foldernams As String()
            foldernams = Directory.GetDirectories(CStr(parNode("Path")))
            Dim dirInfo As DirectoryInfo
            objMain.trvExplorer.BeginUnboundLoad()
            For Each foldername As String In foldernams
                dirInfo = New DirectoryInfo(foldername)

                If Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced").GetValue("Hidden") = 2 Then  'Dont show hidden files or folder
                    If (dirInfo.Attributes <> 9238) And _
                            (dirInfo.Attributes <> (IO.FileAttributes.Hidden Or IO.FileAttributes.Directory)) And _
                            (dirInfo.Attributes <> (IO.FileAttributes.ReadOnly Or IO.FileAttributes.Hidden Or IO.FileAttributes.Directory)) Then
                        ' CompareMethod.Text makes the name match case-insensitive, and Continue
                        ' For moves to the next folder without adding a node.
                        If StrComp(Path.GetFileName(foldername), "System Volume Information", CompareMethod.Text) = 0 Then
                            Continue For
                        Else
                            node = objMain.trvExplorer.AppendNode(New Object() {foldername.Substring(foldername.LastIndexOf("\") + 1)}, parNode.Id, -1, -1, 0)
                            node.HasChildren = HasFolder(foldername)
                            node.Tag = "MC"
                            node(1) = foldername
                        End If
                    End If
                Else 'Show hidden files or folder
                    If StrComp(Path.GetFileName(foldername), "System Volume Information", CompareMethod.Text) = 0 Then
                        Continue For
                    Else
                        node = objMain.trvExplorer.AppendNode(New Object() {foldername.Substring(foldername.LastIndexOf("\") + 1)}, parNode.Id, -1, -1, 0)
                        node.HasChildren = HasFolder(foldername)
                        node.Tag = "MC"
                        node(1) = foldername
                    End If
                End If

            Next
            objMain.trvExplorer.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Expands a watch-folder node only when its include-subfolder flag at column 3 is True;
    ''' otherwise it adds nothing. With Notes False it lists subfolders from disk, and with Notes
    ''' True it reads child rows of WATCHFILEFOLDERSTRUCTURE. Children inherit Notes and the flag,
    ''' so the same choice repeats at every level below.
    ''' </summary>
    Public Sub WatchFolder(ByVal parNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim SEID As Boolean
        Dim ds As DataSet
        Try

            SEID = CBool(parNode(3)) 'watchfolder Include subfolder system
            ' Each child stores this Boolean in SEID, so the flag stays the same down the branch.
            If SEID = True Then
                ds = New DataSet


                ' Under Option Strict Off, a Notes of 0 (set on the SW node and copied down)
                ' equals False and selects the disk listing; a non-zero Notes selects the database
                ' branch.
                If parNode("Notes") = False Then
                    Dim foldernams As String()
                    ' The disk branch reads parNode's Path, which FillWatchFolder set to
                    ' FOLDERPATH for a local folder and this method sets to the full subfolder
                    ' path.
                    foldernams = Directory.GetDirectories(CStr(parNode("Path")))
                    objMain.trvExplorer.BeginUnboundLoad()
                    For Each foldername As String In foldernams
                        Dim dirInfo As DirectoryInfo = New DirectoryInfo(foldername)

                        If Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced").GetValue("Hidden") = 2 Then  'Dont show hidden files or folder
                            If (dirInfo.Attributes <> 9238) And _
                                    (dirInfo.Attributes <> (IO.FileAttributes.Hidden Or IO.FileAttributes.Directory)) And _
                                    (dirInfo.Attributes <> (IO.FileAttributes.ReadOnly Or IO.FileAttributes.Hidden Or IO.FileAttributes.Directory)) Then
                                ' And binds tighter than Or. System Volume Information is always
                                ' skipped, and BackupData_Melranex is skipped only when the tree
                                ' root is the "WF" node.
                                If StrComp(Path.GetFileName(foldername), "System Volume Information", CompareMethod.Text) = 0 Or _
                                (parNode.RootNode.Tag = "WF") And (Path.GetFileName(foldername) = "BackupData_Melranex") Then
                                    Continue For
                                Else
                                    node = objMain.trvExplorer.AppendNode(New Object() {foldername.Substring(foldername.LastIndexOf("\") + 1)}, parNode.Id, -1, -1, 0)
                                    node.HasChildren = HasFolder(foldername)
                                    ' In the disk branch the Tag is copied from the parent, so
                                    ' subfolders keep the WFID string that FillWatchFolder gave
                                    ' the watch folder.
                                    node.Tag = parNode.Tag
                                    node("Path") = foldername
                                    node("Notes") = parNode("Notes")
                                    node("SEID") = SEID
                                End If
                            End If
                        Else 'Show hidden files or folder
                            If StrComp(Path.GetFileName(foldername), "System Volume Information", CompareMethod.Text) = 0 Or _
                                (parNode.RootNode.Tag = "WF") And (Path.GetFileName(foldername) = "BackupData_Melranex") Then
                                Continue For
                            Else
                                node = objMain.trvExplorer.AppendNode(New Object() {foldername.Substring(foldername.LastIndexOf("\") + 1)}, parNode.Id, -1, -1, 0)
                                node.HasChildren = HasFolder(foldername)
                                node.Tag = parNode.Tag
                                node("Path") = foldername
                                node("Notes") = parNode("Notes")
                                node("SEID") = SEID
                            End If
                        End If

                    Next
                Else
                    objMain.trvExplorer.BeginUnboundLoad()
                    ' The subquery finds the FFID of the row whose FFNAME equals the node caption
                    ' in column 0 and whose PHYSICALPATH equals column 1. The outer query returns
                    ' the rows whose FFID starts with WD and whose FOLDERHEADER is that FFID,
                    ' sorted by name. If the subquery returns more than one row, the database
                    ' raises an error that ends in the Catch.
                    ds = objDB.cmdDataset("SELECT FFID, FOLDERHEADER, FFNAME, FFSIZE, CREATEDDATE, MODIFYDATE, ACCESSDATE, PHYSICALPATH, THUMBNAIL  FROM WATCHFILEFOLDERSTRUCTURE WHERE  FFID LIKE 'WD%' AND (FOLDERHEADER =  (SELECT FFID FROM WATCHFILEFOLDERSTRUCTURE AS WATCHFILEFOLDERSTRUCTURE_1  WHERE (FFNAME = '" & Strings.Replace(parNode(0).ToString, "'", "''") & "') AND (PHYSICALPATH = '" & Strings.Replace(parNode(1).ToString, "'", "''") & "'))) order by FFNAME")
                    For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                        node = objMain.trvExplorer.AppendNode(New Object() {ds.Tables(0).Rows(i).Item("FFNAME")}, parNode.Id, -1, -1, 0)
                        ' HasChildren is set True without a check, so expanding such a node may
                        ' add nothing.
                        node.HasChildren = True
                        node.Tag = ds.Tables(0).Rows(i).Item("FFID")
                        node("Path") = ds.Tables(0).Rows(i).Item("PHYSICALPATH")
                        node("Notes") = parNode("Notes")
                        node("SEID") = SEID
                    Next
                End If
                objMain.trvExplorer.EndUnboundLoad()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Queries WMI for the win32_logicaldisk with the given device id and returns its DriveType as
    ''' text; for example, "C:" builds win32_logicaldisk.deviceid="C:". The argument is the letter
    ''' and colon with no backslash, and on an exception the result is Nothing.
    ''' </summary>
    Public Function GetDriveType(ByVal DriveLetter As String) As String
        Try
            Dim d As New ManagementObject("win32_logicaldisk.deviceid=""" & DriveLetter & """")
            d.Get()


            Dim strDriveType As String = d("DriveType").ToString()
            Return strDriveType
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' True when strfolder has at least one subdirectory. If the listing throws, for example on
    ''' access denied, the error is logged and the function returns False, its default.
    ''' </summary>
    Public Function HasFolder(ByVal strfolder As String) As Boolean
        Try
            If Directory.GetDirectories(strfolder).Length > 0 Then Return True Else Return False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Adds the items of the Shell network folder under node, skipping any whose Path starts with
    ''' ::. Items named Computers Near Me or Entire Network get images 11 and 8, and all others get
    ''' 16. Each stores its Shell path in column 1, which NetworkSubFolder opens; when the namespace
    ''' is Nothing, message A9 is shown and nothing is added.
    ''' </summary>
    Public Sub MyNetWorkPlace(ByRef node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim netNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            Dim shell As New Shell32.Shell
            Dim NetWork As Shell32.Folder

            NetWork = shell.NameSpace(Shell32.ShellSpecialFolderConstants.ssfNETWORK)
            If NetWork IsNot Nothing Then
                For Each fld As Shell32.FolderItem In NetWork.Items
                    If fld.Path.StartsWith("::") Then Continue For
                    ' Names are compared exactly, so an item with any other name falls to the last
                    ' branch and gets image 16.
                    If fld.Name = "Computers Near Me" Then
                        netNode = objMain.trvExplorer.AppendNode(New Object() {fld.Name}, node.Id, -1, -1, 11)
                    ElseIf fld.Name = "Entire Network" Then
                        netNode = objMain.trvExplorer.AppendNode(New Object() {fld.Name}, node.Id, -1, -1, 8)
                    Else
                        netNode = objMain.trvExplorer.AppendNode(New Object() {fld.Name}, node.Id, -1, -1, 16)
                    End If
                    netNode.Tag = "MN"
                    netNode(1) = fld.Path
                    netNode.HasChildren = True
                Next
            Else
                XtraMessageBox.Show(Message("A9"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the Shell folder whose path is in node's column 1 and adds the folder items whose path
    ''' contains no ::. Each child is tagged MN and keeps its own path in column 1, so it can be
    ''' opened the same way.
    ''' </summary>
    Public Sub NetworkSubFolder(ByRef node As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal Mode As Int16)
        'Mode =1 : Server
        'Mode =2 : Workgroup
        Dim iconidx As Int16
        Try
            Dim shell As New Shell32.Shell
            Dim NetWork As Shell32.Folder
            Dim netNode As DevExpress.XtraTreeList.Nodes.TreeListNode
            NetWork = shell.NameSpace(node(1))
            If NetWork IsNot Nothing Then
                For Each fld As Shell32.FolderItem In NetWork.Items
                    If fld.IsFolder = True Then
                        ' InStr returns 0 when :: is absent, so only items with a plain path are
                        ' added.
                        If InStr(fld.Path, "::", CompareMethod.Text) = 0 Then

                            If Mode = 1 Then
                                netNode = objMain.trvExplorer.AppendNode(New Object() {fld.Name}, node.Id, -1, -1, 5)
                            ElseIf Mode = 2 Then
                                netNode = objMain.trvExplorer.AppendNode(New Object() {fld.Name}, node.Id, -1, -1, 16)
                            ElseIf Mode = 3 Then

                                ' For example, a Mode 3 call on a node at Level 1 gives its
                                ' children image 16, and on a node at Level 2 gives them image 0.
                                If node.Level >= 2 Then
                                    iconidx = 0
                                Else
                                    iconidx = 16
                                End If

                                netNode = objMain.trvExplorer.AppendNode(New Object() {fld.Name}, node.Id, -1, -1, iconidx)
                            End If

                            netNode.Tag = "MN"
                            netNode(1) = fld.Path
                            netNode.HasChildren = True

                        End If

                    End If
                Next
            Else
                ' The path that failed to open is added to message A9 inside single quotes,
                ' followed by a period.
                XtraMessageBox.Show(Message("A9") & "'" & node(1) & "'.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the keys in the same INTID, FLID, UID order as FillFolder and returns the whole
    ''' SELECTDRFL DataSet, leaving table handling to the caller.
    ''' </summary>
    Public Function ChildFolderDocs(ByVal strId As String) As DataSet
        Dim strKeys As New ArrayList
        Dim strValues As New ArrayList
        Try
            strKeys.Clear()
            strValues.Clear()
            ' "Melranex" asks for the top level with INTID 1 and FLID 0. Any other id asks for the
            ' children of that folder with INTID 2. On an exception the function returns Nothing.
            If strId = "Melranex" Then
                strKeys.Add("INTID")
                strValues.Add("1")
                strKeys.Add("FLID")
                strValues.Add("0")
                strKeys.Add("UID")
                strValues.Add(strUserId)
                Return objDB.storeProcedureDataset("SELECTDRFL", strKeys, strValues, Nothing, Nothing, Nothing, Nothing)
            Else
                strKeys.Add("INTID")
                strValues.Add("2")
                strKeys.Add("FLID")
                strValues.Add(strId)
                strKeys.Add("UID")
                strValues.Add(strUserId)
                Return objDB.storeProcedureDataset("SELECTDRFL", strKeys, strValues, Nothing, Nothing, Nothing, Nothing)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        Finally
            ' The Return value is already computed when Finally clears the lists, so the returned
            ' DataSet is unaffected.
            strKeys = Nothing
            strValues = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns CBool of the scalar from the database function DBO.HASCHILD for strId, with quotes
    ''' doubled; on an exception the result is False.
    ''' </summary>
    Public Function nodeExists(ByVal strId As String) As Boolean
        Try
            Return CBool(objDB.cmdExecuteScalar("SELECT DBO.HASCHILD('" & Strings.Replace(strId, "'", "''") & "')", False))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Function

End Class
End Namespace
