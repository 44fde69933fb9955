'------------------------------------------------------------------------------------------------------------------------------
'Document    : Openvault.vb
'------------------------------------------------------------------------------------------------------------------------------

Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors.Controls
Imports GalbeRio.ModMain

Partial Public Class frmOpenvault
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declaration"

#End Region

#Region " Code to fill folders of drawers "

    ''' <summary>
    ''' Shows one folder's contents in lvdrfl and, unless blndra is set, adds a matching child node
    ''' under the focused tree node. flid and flname extend the shared strfolid and strnamepath
    ''' paths, which btnUp_Click later trims. drid, secID and owID are only written into the new
    ''' node's columns. blnIsNewFile picks the source: folder rows from SELECTDRFL, or folders and
    ''' files together from FILLFOLDERFILES. Errors are logged and shown only when show_error is
    ''' set.
    ''' </summary>
    Private Sub FillDrawerFolders(ByVal flid As String, ByVal flname As String, _
                                    Optional ByVal drid As String = Nothing, _
                                    Optional ByVal secID As String = Nothing, _
                                    Optional ByVal owID As String = Nothing)

        Try

            ' The icon of the list item the user picked becomes the icon of the new tree node;
            ' with nothing selected it stays 0.
            Dim intSelTag As Integer
            If lvdrfl.SelectedItems.Count > 0 Then
                intSelTag = lvdrfl.SelectedItems(0).ImageIndex
            End If
            ' Without the list right on flid, neither the paths, the tree nor the list change, but
            ' the headers and the OK button below are still reset.
            If FileFolderRight(flid, modOpenvault.RIGHT.LIST) Then

                Dim dst As DataSet
                Dim dstFiles As DataSet
                ' Both paths only grow when the id path does not already end with this id, as a
                ' folder's name may repeat the last name. Reloading the same folder therefore does
                ' not repeat the segment.
                If Not (Microsoft.VisualBasic.Right(strfolid, flid.Length) = flid) Then
                    strfolid = strfolid & "\" & flid
                    strnamepath = strnamepath & "\" & flname
                End If
                ' btnNew_Click sets blndra to True around its call because the node already exists
                ' in the tree, so only the list is refilled.
                If blndra = False Then
                    trvDir.BeginUnboundLoad()
                    ' The node goes under whichever node has focus, so the parent must be focused
                    ' before this is called.
                    Dim newNode As TreeListNode = trvDir.AppendNode(New Object() {flname}, trvDir.FocusedNode)
                    newNode.Tag = flid
                    ' A parent tagged "0" is treated as the root, so its children start fresh
                    ' paths instead of extending the parent's columns. Column 1 holds the
                    ' backslash-joined id path and column 2 the display path; for example, parent
                    ' "\D1" and flid "F2" give "\D1\F2".
                    If StrComp(CType(trvDir.FocusedNode.Tag, String), "0", CompareMethod.Text) <> 0 Then
                        newNode(1) = trvDir.FocusedNode(1) & "\" & newNode.Tag
                        newNode(2) = trvDir.FocusedNode(2) & "\" & flname
                        newNode.StateImageIndex = intSelTag
                        newNode.SelectImageIndex = intSelTag
                        ' Security and owner ids are copied only when a security id was passed;
                        ' owID on its own is ignored.
                        If Not secID Is Nothing Then
                            newNode(4) = secID
                            newNode(5) = owID
                        End If
                    Else
                        ' Only first-level nodes record the drawer id; deeper nodes leave column 3
                        ' empty.
                        newNode(1) = "\" & newNode.Tag
                        newNode(2) = "Melranex\" & flname
                        newNode(3) = drid    ''Drawer Id 
                        newNode.StateImageIndex = intSelTag
                        newNode.SelectImageIndex = intSelTag
                        If Not secID Is Nothing Then
                            newNode(4) = secID      'security id
                            newNode(5) = owID    'owner id
                        End If
                    End If
                    trvDir.EndUnboundLoad()
                    trvDir.SetFocusedNode(newNode)
                    trvDir.Select()

                    ' myNode lets imgCmbdir_Click refocus this node when the tree drop-down opens
                    ' again, and node1 is the node btnUp_Click falls back to.
                    myNode = newNode
                    node1 = newNode
                End If
                ' Folder mode: SELECTDRFL returns rows keyed by FOLDERID, and no size is shown for
                ' them.
                If Not blnIsNewFile Then
                    lvdrfl.Clear()
                    arrParam = New ArrayList
                    arrParam.Add("INTID")
                    arrParam.Add("FLID")
                    arrParam.Add("UID")
                    arrValue = New ArrayList
                    arrValue.Add(2)
                    arrValue.Add(flid)
                    arrValue.Add(strUserId)
                    dst = objDB.storeProcedureDataset("SELECTDRFL", arrParam, arrValue)
                    arrValue = Nothing
                    arrParam = Nothing
                    For intSelect As Integer = 0 To dst.Tables(0).Rows.Count - 1
                        ' Each row is checked again for the list right, so folders the user may
                        ' not list are hidden even though the query returned them.
                        If FileFolderRight(dst.Tables(0).Rows(intSelect).Item("FOLDERID").ToString, modOpenvault.RIGHT.LIST) Then
                            Dim lvItems As New ListViewItem(dst.Tables(0).Rows(intSelect).Item("DFNAME").ToString)
                            ' Folder icons are looked up by "AUM" plus the icon id; when that key
                            ' is missing, IndexOf gives -1 and the item shows no image.
                            lvItems.ImageIndex = IconArrayMain.IndexOf("AUM" & dst.Tables(0).Rows(intSelect).Item("Iconid"))
                            lvItems.Tag = dst.Tables(0).Rows(intSelect).Item("FOLDERID").ToString
                            lvItems.SubItems.Add(dst.Tables(0).Rows(intSelect).Item("DFDESC").ToString)
                            ' The empty sub-item holds the size column's place, so date, security
                            ' id and owner id line up with the file rows built in the other
                            ' branch.
                            lvItems.SubItems.Add("")
                            lvItems.SubItems.Add(dst.Tables(0).Rows(intSelect).Item("CRDATE").ToString)
                            lvItems.SubItems.Add(dst.Tables(0).Rows(intSelect).Item("SEID").ToString)
                            lvItems.SubItems.Add(dst.Tables(0).Rows(intSelect).Item("OWNERID").ToString)
                            lvdrfl.Items.Add(lvItems)
                        End If
                    Next intSelect
                    btnUp.Enabled = True
                    objDB.fbCmd.Dispose()
                ElseIf blnIsNewFile Then
                    lvdrfl.Clear()
                    arrParam = New ArrayList
                    arrParam.Add("INTID")
                    arrParam.Add("FID")
                    arrParam.Add("UID")
                    arrParam.Add("VIEW")
                    arrValue = New ArrayList
                    arrValue.Add(4)
                    arrValue.Add(flid)
                    arrValue.Add(strUserId)
                    arrValue.Add(0)
                    dstFiles = objDB.storeProcedureDataset("FILLFOLDERFILES", arrParam, arrValue)
                    arrValue = Nothing
                    arrParam = Nothing
                    For intIdx As Integer = 0 To dstFiles.Tables(0).Rows.Count - 1
                        If FileFolderRight(dstFiles.Tables(0).Rows(intIdx).Item("FFID").ToString, modOpenvault.RIGHT.LIST) Then

                            ' Ids starting with "FD" mark folders, which always pass this filter;
                            ' files are shown only when FilterExtension accepts their name.
                            If FilterExtension(dstFiles.Tables(0).Rows(intIdx).Item("FNAME").ToString) = True OrElse dstFiles.Tables(0).Rows(intIdx).Item("FFID").ToString.StartsWith("FD") Then
                                Dim strRemTag As String

                                Dim lvItems As New ListViewItem(dstFiles.Tables(0).Rows(intIdx).Item("FNAME").ToString)
                                lvItems.Tag = dstFiles.Tables(0).Rows(intIdx).Item("FFID").ToString
                                lvItems.SubItems.Add(dstFiles.Tables(0).Rows(intIdx).Item("FDESC").ToString)

                                If dstFiles.Tables(0).Rows(intIdx).Item("FFID").ToString.StartsWith("FD") Then
                                    strRemTag = ""
                                    lvItems.ImageIndex = IconArrayMain.IndexOf("AUM" & dstFiles.Tables(0).Rows(intIdx).Item("Iconid"))
                                Else
                                    ' Size in whole kilobytes: Val reads FSIZE, the division gives
                                    ' a Double, and CInt rounds half to even. So 1536 bytes shows
                                    ' "2 KB", 2560 bytes also shows "2 KB", and 512 bytes rounds
                                    ' to 0.
                                    strRemTag = CInt(Val(dstFiles.Tables(0).Rows(intIdx).Item("FSIZE")) / 1024).ToString & " KB"
                                    ' Any size that rounds to zero starts with "0" and is raised
                                    ' to "1 KB", so even an empty file shows 1 KB; sizes of a
                                    ' kilobyte or more never start with 0.
                                    If strRemTag.Substring(0, 1) = "0" Then
                                        strRemTag = "1 KB"
                                    End If

                                    ' File icons come from the extension including its dot, e.g.
                                    ' ".pdf", rather than from an icon id.
                                    lvItems.ImageIndex = GetIconIDX(imgMainList, System.IO.Path.GetExtension(dstFiles.Tables(0).Rows(intIdx).Item("FNAME").ToString))
                                End If


                                lvItems.SubItems.Add(strRemTag)
                                lvItems.SubItems.Add(dstFiles.Tables(0).Rows(intIdx).Item("CRDATE").ToString)
                                lvItems.SubItems.Add(dstFiles.Tables(0).Rows(intIdx).Item("SEID").ToString)
                                lvItems.SubItems.Add(dstFiles.Tables(0).Rows(intIdx).Item("OWNERID").ToString)
                                lvdrfl.Items.Add(lvItems)
                            End If
                        End If
                    Next intIdx

                    dstFiles.Dispose()
                    objDB.fbCmd.Dispose()
                End If
            End If
            ' ListView.Clear also removes the columns, so the headers are rebuilt on every call
            ' in the details view (the list view has none, see AddDetailsHeaders). This happens even when
            ' the list right check fails.
            lvdrfl.Columns.Clear()
            AddDetailsHeaders()
            ' OK is enabled after every call that gets this far, including one where the list
            ' right was refused.
            btnOk.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#Region " New Cabinet Folder "

    ''' <summary>
    ''' Clicking the path box closes the tree drop-down.
    ''' </summary>
    Private Sub txtPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPath.Click
        trvDir.Visible = False
    End Sub
    ''' <summary>
    ''' Prepares the view for creating a new folder and raises NewCabinetFolder to tell the host
    ''' whether it may go ahead. At the root ("Melranex" in the combo), creation is disabled and the
    ''' drawers are shown. Elsewhere, the focused node's folder is listed again once the new-file
    ''' right is confirmed.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        trvDir.Visible = False
        Try
            If imgcmbDir.Text = "Melranex" Then
                RaiseEvent NewCabinetFolder(False, "")   '----Disable
                lvdrfl.Clear()
                FillDrawer()
                strnamepath = "Melranex"
                strfolid = ""
            Else
                Dim strTrFolderID As String
                Dim strFolderPath As String
                ' Columns 1 and 2 hold the node's full id and name paths; the text after the last
                ' backslash is the node's own id and name, e.g. "\D1\F2" gives "F2".
                strTrFolderID = CStr(trvDir.FocusedNode(1))
                strFolderPath = CStr(trvDir.FocusedNode(2))
                If FileFolderRight((strTrFolderID.Substring(strTrFolderID.LastIndexOf("\") + 1)), modOpenvault.RIGHT.NEWFILE) Then
                    RaiseEvent NewCabinetFolder(True, CStr(trvDir.FocusedNode.Tag))  '----Enable
                    blndra = True
                    ' blndra keeps FillDrawerFolders from appending a duplicate node and is reset
                    ' straight after the call.
                    FillDrawerFolders(strTrFolderID.Substring(strTrFolderID.LastIndexOf("\") + 1), strFolderPath.Substring(strFolderPath.LastIndexOf("\") + 1))

                    blndra = False
                    ' The paths are then taken from the node itself, replacing whatever
                    ' FillDrawerFolders appended to them.
                    strnamepath = strFolderPath
                    strfolid = strTrFolderID
                Else
                    XtraMessageBox.Show(Message("A10"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Resets the dialog to the root: the tree is rebuilt from the drawers and vault entries, and
    ''' the paths go back to "Melranex" with an empty id path.
    ''' </summary>
    Private Sub LoadHome()
        Try
            trvDir.ClearNodes()
            FillDrawer()
            FillDocsvauttOnTree()
            btnUp.Enabled = False
            ' Item 1 of the combo mirrors the focused tree node, so it is replaced rather than
            ' added to. This needs at least two items and a focused node after the refill;
            ' otherwise the catch logs the error.
            imgcmbDir.Properties.Items.RemoveAt(1)
            imgcmbDir.Properties.Items.AddRange(New Object() {New ImageComboBoxItem(CStr(trvDir.FocusedNode.GetValue(0)), trvDir.FocusedNode.GetValue(0), trvDir.FocusedNode.StateImageIndex)})
            imgcmbDir.SelectedIndex = 1
            strnamepath = "Melranex"
            txtPath.Text = "Melranex"
            strfolid = ""
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#Region " Code to Create list and Details view of Folders  "
 
    ''' <summary>
    ''' Switches lvdrfl to list view. The columns are dropped because list view does not show them,
    ''' and the Details button is enabled so the user can switch back.
    ''' </summary>
    Private Sub btnList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnList.Click
        Try
            lvdrfl.BeginUpdate()
            lvdrfl.Columns.Clear()
            lvdrfl.View = View.List
            lvdrfl.EndUpdate()
            btnList.Enabled = False
            btnDetails.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#Region " Nodes Click arrwos "

    ''' <summary>
    ''' Toggles the tree that serves as the combo's drop-down. On opening, it refocuses myNode,
    ''' which FillDrawerFolders sets to the node it adds, so the tree matches the list; node1 keeps
    ''' that node for btnUp_Click.
    ''' </summary>
    Private Sub imgCmbdir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgcmbDir.Click
        Try
            If Not trvDir.Visible = True Then
                trvDir.Visible = True
                trvDir.ExpandAll()
                If Not myNode Is Nothing Then
                    node1 = myNode
                    trvDir.FocusedNode = node1
                    trvDir.Select()
                Else '--- We need to avoid filling of data in list view  on clicking of drop down arrow
                    node1 = trvDir.FocusedNode
                    trvDir.Select()
                End If
            Else
                trvDir.Visible = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Goes up one folder: cuts the last segment from strfolid and strnamepath, moves focus to the
    ''' parent tree node, and lists the parent's contents the same way FillDrawerFolders does.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        trvDir.Visible = False
        Try
            btnUp.Enabled = True
            Dim dst As DataSet
            Dim cnt As Integer
            ' cnt is the index of the last backslash in the id path; 0 means only one segment is
            ' left, e.g. "\D1".
            If strfolid Is Nothing Then
                cnt = -1
            Else
                cnt = strfolid.LastIndexOf("\")
            End If
            ' When the focused node's text differs from the last name in strnamepath, focus goes
            ' back to node1 first, so the node removed below is the one the paths describe.
            If Not strnamepath = Nothing Then
                If Not trvDir.FocusedNode.GetDisplayText(0).ToString = strnamepath.Substring(strnamepath.LastIndexOf("\") + 1) Then
                    trvDir.FocusedNode = node1
                End If
            ElseIf Not node1 Is Nothing Then
                trvDir.FocusedNode = node1
            End If
            ' At the top level the single segment is cut, e.g. leaving "" and "Melranex", and the
            ' node is deleted; the tree is then rebuilt from scratch below.
            If cnt = 0 Then
                strfolid = strfolid.Substring(0, strfolid.LastIndexOf("\"))
                strnamepath = strnamepath.Substring(0, strnamepath.LastIndexOf("\"))
                Dim nd As TreeListNode = trvDir.FocusedNode
                trvDir.SetFocusedNode(trvDir.FocusedNode.ParentNode)
                trvDir.DeleteNode(nd)
            Else
                strfolid = strfolid.Substring(0, strfolid.LastIndexOf("\"))
                strnamepath = strnamepath.Substring(0, strnamepath.LastIndexOf("\"))
                ' The node being left is deleted so the tree keeps only the opened path. When cnt
                ' is 10, the node is kept, focus just moves to its parent, and Up is disabled.
                If cnt <> 10 Then
                    Dim nd1 As TreeListNode = trvDir.FocusedNode
                    trvDir.SetFocusedNode(trvDir.FocusedNode.ParentNode)
                    trvDir.DeleteNode(nd1)
                Else
                    trvDir.SetFocusedNode(trvDir.FocusedNode.ParentNode)
                    btnUp.Enabled = False
                End If
            End If
            lvdrfl.Clear()
            ' Back at the root, the drawers are reloaded instead of a folder listing, and Up and
            ' OK are disabled because no folder is open.
            If cnt = 0 Then
                trvDir.ClearNodes()
                FillDrawer()
                FillDocsvauttOnTree()
                btnUp.Enabled = False
                btnOk.Enabled = False

            ElseIf Not blnIsNewFile Then
                lvdrfl.Clear()
                arrParam = New ArrayList
                arrParam.Add("INTID")
                arrParam.Add("FLID")
                arrParam.Add("UID")
                arrValue = New ArrayList
                arrValue.Add(2)
                ' After trimming, strfolid is cnt characters long, so this takes its last ten
                ' characters as the parent id. For example, "\AAAAAAAAAA\BBBBBBBBBB" gives cnt 11,
                ' trims to "\AAAAAAAAAA" and yields "AAAAAAAAAA". Each id segment is therefore
                ' taken to be ten characters.
                arrValue.Add(strfolid.Substring(cnt - 10, 10))
                arrValue.Add(strUserId)
                dst = objDB.storeProcedureDataset("SELECTDRFL", arrParam, arrValue)
                arrValue = Nothing
                arrParam = Nothing
                For intSelect As Integer = 0 To dst.Tables(0).Rows.Count - 1
                    If FileFolderRight(dst.Tables(0).Rows(intSelect).Item("FOLDERID").ToString, modOpenvault.RIGHT.LIST) Then
                        Dim lvItems As New ListViewItem(dst.Tables(0).Rows(intSelect).Item("DFNAME").ToString)
                        lvItems.ImageIndex = IconArrayMain.IndexOf("AUM" & dst.Tables(0).Rows(intSelect).Item("ICONID"))
                        lvItems.Tag = dst.Tables(0).Rows(intSelect).Item("FOLDERID").ToString
                        lvItems.SubItems.Add(dst.Tables(0).Rows(intSelect).Item("DFDESC").ToString)
                        lvItems.SubItems.Add("")
                        lvItems.SubItems.Add(dst.Tables(0).Rows(intSelect).Item("CRDATE").ToString)
                        lvItems.SubItems.Add(dst.Tables(0).Rows(intSelect).Item("SEID").ToString)
                        lvItems.SubItems.Add(dst.Tables(0).Rows(intSelect).Item("OWNERID").ToString)
                        lvdrfl.Items.Add(lvItems)
                    End If
                Next intSelect
                btnUp.Enabled = True
                objDB.fbCmd.Dispose()
            ElseIf blnIsNewFile Then
                arrParam = New ArrayList
                arrParam.Add("INTID")
                arrParam.Add("FID")
                arrParam.Add("UID")
                arrParam.Add("VIEW")
                arrValue = New ArrayList
                arrValue.Add(4)
                arrValue.Add(strfolid.Substring(cnt - 10, 10))
                arrValue.Add(strUserId)
                arrValue.Add(0)
                dst = objDB.storeProcedureDataset("FILLFOLDERFILES", arrParam, arrValue)
                arrValue = Nothing
                arrParam = Nothing
                For intSelect As Integer = 0 To dst.Tables(0).Rows.Count - 1

                    If FileFolderRight(dst.Tables(0).Rows(intSelect).Item("FFID").ToString, modOpenvault.RIGHT.LIST) Then

                        If FilterExtension(dst.Tables(0).Rows(intSelect).Item("FNAME").ToString) = True OrElse dst.Tables(0).Rows(intSelect).Item("FFID").ToString.StartsWith("FD") Then
                            Dim lvitems As New ListViewItem(dst.Tables(0).Rows(intSelect).Item("FNAME").ToString)
                            lvitems.Tag = dst.Tables(0).Rows(intSelect).Item("FFID").ToString
                            lvitems.SubItems.Add(dst.Tables(0).Rows(intSelect).Item("FDESC").ToString)

                            Dim strRemTag As String
                            If dst.Tables(0).Rows(intSelect).Item("FFID").ToString.StartsWith("FD") Then
                                strRemTag = ""
                                lvitems.ImageIndex = IconArrayMain.IndexOf("AUM" & dst.Tables(0).Rows(intSelect).Item("Iconid"))
                            Else
                                ' Same rounding as in FillDrawerFolders: 300 bytes gives 0, which
                                ' is shown as "1 KB".
                                strRemTag = CInt(Val(dst.Tables(0).Rows(intSelect).Item("FSIZE")) / 1024).ToString & " KB"
                                If strRemTag.Substring(0, 1) = "0" Then
                                    strRemTag = "1 KB"
                                End If
                                lvitems.ImageIndex = GetIconIDX(imgMainList, System.IO.Path.GetExtension(dst.Tables(0).Rows(intSelect).Item("FNAME").ToString))
                            End If
                            lvitems.SubItems.Add(strRemTag)
                            lvitems.SubItems.Add(dst.Tables(0).Rows(intSelect).Item("CRDATE").ToString)
                            lvitems.SubItems.Add(dst.Tables(0).Rows(intSelect).Item("SEID").ToString)
                            lvitems.SubItems.Add(dst.Tables(0).Rows(intSelect).Item("OWNERID").ToString)
                            lvdrfl.Items.Add(lvitems)
                        End If
                    End If
                Next intSelect
                dst.Dispose()
                objDB.fbCmd.Dispose()
            End If
            ' lvdrfl.Clear above removed the columns as well, so the headers are rebuilt here.
            AddDetailsHeaders()

            ' The combo's second item is replaced to show the parent node that now has focus, and
            ' txtPath shows its name path.
            imgcmbDir.Properties.Items.RemoveAt(1)
            imgcmbDir.Properties.Items.AddRange(New Object() {New ImageComboBoxItem(CStr(trvDir.FocusedNode.GetValue(0)), trvDir.FocusedNode.GetValue(0), trvDir.FocusedNode.StateImageIndex)})
            imgcmbDir.SelectedIndex = 1
            txtPath.Text = strnamepath
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

End Class
