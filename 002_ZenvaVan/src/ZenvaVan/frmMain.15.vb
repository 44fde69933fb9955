' Handles the delete, cut, copy and paste commands raised from the main form's toolbar, popup
' menus and main menu, and refreshes the explorer tree from the database. The delete handler sets
' blnDelFromMain, calls DeleteEvent, then uses blnClickOnGrid and blnDeleteFailed to decide where
' focus goes and how menus are re-enabled. DeleteEvent routes by strModule, either to clsFile or
' to removing a saved search. RefreshTree resets bolnode so RefreshTree1 reloads the starting node
' once through addChildNode and then walks expanded children recursively. addChildNode keeps the
' shared dsSecurityRight cache current and appends or updates child nodes that pass the LIST right
' check.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Collections
Imports System.IO
Imports System.IO.Path
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports GalbeRio
Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Variable Declaration"

#End Region
#Region "User Define Function"
    ''' <summary>
    ''' The focused node is captured before deleting so it can be refocused if the delete sets
    ''' blnDeleteFailed. blnDelFromMain stays True only while DeleteEvent runs, because the Finally
    ''' block resets it on every path.
    ''' </summary>
    Private Sub tbtnDelete_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDelete.ItemClick, popDeleteTree.ItemClick, popDeleteGrid.ItemClick, mnuDelete.ItemClick
        Dim trvNode As TreeListNode
        Try
            trvNode = Me.trvExplorer.FocusedNode
            blnDelFromMain = True
            Call DeleteEvent()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString())
        Finally
            ' A delete started from the tree returns focus to preNode, even when an exception was
            ' logged.
            If blnClickOnGrid = False Then
                Me.trvExplorer.SetFocusedNode(preNode)
            End If
            ' On success from the grid, the tree takes focus and the menus are recomputed: the
            ' Search tab reruns the "F" key handling, and a node under the "DV" root gets
            ' MenuEnableDisable. blnClickOnGrid is then cleared so the next command is treated as
            ' coming from the tree.
            If blnDeleteFailed = False Then
                If blnClickOnGrid = True Then
                    CType(objMain.trvExplorer, Control).Focus()
                    If CType(tcmain.SelectedTabPage, Control).Tag = "<Search>" Then
                        MenuOnKeyUp(Nothing, "F")
                    ElseIf objMain.trvExplorer.FocusedNode.RootNode.Tag = "DV" Then
                        objMain.MenuEnableDisable(Me.trvExplorer.FocusedNode.Tag, "S", "0", "0", "T", "E", "N")
                    End If
                    blnClickOnGrid = False
                End If
                ' Nodes under the "LC" root always rerun the "E" key handling after a successful
                ' delete, whether the command came from the grid or the tree.
                If objMain.trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                    CType(objMain.trvExplorer, Control).Focus()
                    MenuOnKeyUp(Me.trvExplorer.FocusedNode, "E")
                End If
            End If
            ' The failure flag is cleared here so the next delete starts clean. The node captured
            ' before the delete is refocused if one existed.
            If blnDeleteFailed = True Then
                blnDeleteFailed = False
                If Not trvNode Is Nothing Then
                    Me.trvExplorer.FocusedNode = trvNode
                End If
            End If
            blnDelFromMain = False
        End Try
    End Sub
    ''' <summary>
    ''' In the Explorer module the delete goes to clsFile.Delete(False). In the Search module, a
    ''' grid click uses Delete(True) and a tree click deletes the focused saved search. Any other
    ''' strModule value does nothing.
    ''' </summary>
    Public Sub DeleteEvent()
        Dim objFile As New clsFile(Nothing, Nothing)
        Dim trvNode As TreeListNode
        Try
            If strModule = "Explorer" Then
                objFile.Delete(False)
            ElseIf strModule = "Search" Then
                If blnClickOnGrid = True Then
                    objFile.Delete(True)
                Else
                    ' The saved searches tagged SS0001 and SS0005 are always refused with message
                    ' A306, before any rights check.
                    If trvSearch.FocusedNode.Tag = "SS0001" Or trvSearch.FocusedNode.Tag = "SS0005" Then
                        XtraMessageBox.Show(Message("A306"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    ' Only an administrator, or the user whose id is in the node's trvSecurity
                    ' column, may delete. Everyone else gets message A49 and nothing changes.
                    If blnIsAdmin Or trvSearch.FocusedNode("trvSecurity") = strUserId Then
                        If XtraMessageBox.Show(Message("A14") + " saved search?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                            ' Single quotes in the tag are doubled so it stays inside the SQL
                            ' string literal. The row is deleted before the node is removed, so an
                            ' exception from the query leaves the tree unchanged.
                            objDB.cmdExecuteNonQuery("Delete from SAVESEARCH Where SSNO ='" & Replace(Convert.ToString(trvSearch.FocusedNode.Tag), "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                            trvNode = trvSearch.FocusedNode
                            trvSearch.Nodes.Remove(trvNode)
                            trvSearch.Refresh()
                        End If
                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString())
        Finally
            objFile = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Cut records a source node in cutNode. From the grid it is the focused tree node, and from
    ''' the tree it is the focused node's parent. The strCutorCopy value "Cut" and blnDragOrCopy =
    ''' False mark this as a menu cut and not a drag.
    ''' </summary>
    Private Sub tbtnCut_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnCut.ItemClick, popCutTree.ItemClick, mnuCut.ItemClick
        Try
            blnDragOrCopy = False
            strCutorCopy = "Cut"
            If blnClickOnGrid = True Then
                cutNode = trvExplorer.FocusedNode
            Else
                cutNode = trvExplorer.FocusedNode.ParentNode
            End If
            clsFile.FileCutOrCopy(trvExplorer.FocusedNode, False)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString())
        Finally
            If blnClickOnGrid = False Then
                Me.trvExplorer.SetFocusedNode(preNode)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same as cut except strCutorCopy is "Copy" and cutNode is left unchanged.
    ''' </summary>
    Private Sub tbtnCopy_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnCopy.ItemClick, popCopyTree.ItemClick, mnucopy.ItemClick
        Try
            blnDragOrCopy = False
            strCutorCopy = "Copy"
            clsFile.FileCutOrCopy(trvExplorer.FocusedNode, False)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString())
        Finally
            If blnClickOnGrid = False Then
                Me.trvExplorer.SetFocusedNode(preNode)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Application.DoEvents lets pending UI messages run before pasting. blnClickOnGrid is forced
    ''' False while FilePaste runs, then restored only if it was True, using the local copy.
    ''' </summary>
    Private Sub tbtnPaste_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPaste.ItemClick, popPasteGridBlank.ItemClick, popPasteTree.ItemClick, mnuPaste.ItemClick
        Try
            Application.DoEvents()
            Dim blnIsGrid As Boolean = blnClickOnGrid
            blnClickOnGrid = False
            clsFile.FilePaste()
            If blnIsGrid Then
                blnClickOnGrid = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Only nodes whose root is tagged "DV" are refreshed. Clearing bolnode makes RefreshTree1
    ''' reload this top node's own children on its first pass.
    ''' </summary>
    Public Sub RefreshTree(ByVal trvnode As TreeListNode)
        Try
            If trvnode.RootNode.Tag = "DV" Then
                bolnode = False

                RefreshTree1(trvnode)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' bolnode ensures addChildNode runs for the top node only, since recursive calls reload each
    ''' child before recursing. For each child there are three cases. A child with no loaded
    ''' children asks the database whether it has any. A collapsed child with loaded children drops
    ''' them and asks again, so they reload on next expand. An expanded child is reloaded and walked
    ''' recursively.
    ''' </summary>
    Public Sub RefreshTree1(ByVal trvnode As TreeListNode)
        Dim childnode As TreeListNode
        Try
            If Not bolnode Then
                bolnode = True

                addChildNode(trvnode)
            End If
            For Each childnode In trvnode.Nodes
                If childnode.FirstNode Is Nothing Then
                    ' Children tagged "DR" are checked by their Path column, and all others by
                    ' their Tag.
                    If childnode.Tag.ToString().Substring(0, 2) = "DR" Then
                        childnode.HasChildren = objDB.cmdExecuteScalar("SELECT DBO.HASCHILD('" & Replace(Convert.ToString(childnode.Item("Path")), "'", "''") & "')", False)
                    Else
                        childnode.HasChildren = objDB.cmdExecuteScalar("SELECT DBO.HASCHILD('" & Replace(Convert.ToString(childnode.Tag), "'", "''") & "')", False)
                    End If
                ElseIf Not childnode.Expanded And Not childnode.FirstNode Is Nothing Then
                    childnode.Nodes.Clear()
                    If childnode.Tag.ToString().Substring(0, 2) = "DR" Then
                        childnode.HasChildren = objDB.cmdExecuteScalar("SELECT DBO.HASCHILD('" & Replace(Convert.ToString(childnode.Item("Path")), "'", "''") & "')", False)
                    Else
                        childnode.HasChildren = objDB.cmdExecuteScalar("SELECT DBO.HASCHILD('" & Replace(Convert.ToString(childnode.Tag), "'", "''") & "')", False)
                    End If
                ElseIf Not childnode.FirstNode Is Nothing And childnode.Expanded Then
                    Call addChildNode(childnode)
                    RefreshTree1(childnode)
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Reconciles a node's children with the database. It removes children that no longer exist,
    ''' caches security rows, then for each returned row either skips it, deletes its node when LIST
    ''' is denied, appends a new node, or updates an existing one in place.
    ''' </summary>
    Private Sub addChildNode(ByVal node As TreeListNode)
        Dim ds As DataSet
        Dim i As Short
        Dim j As String
        Dim TmpArr As ArrayList
        Dim IconArr As ArrayList
        Dim iconIDX As Short
        Dim strfolderid As String
        Dim drSecurity As DataRow()
        Dim arrlistSeID As New ArrayList
        Dim arrlistFolders As ArrayList
        Dim dtsecurity As DataTable
        Dim blnDocsvault As Boolean
        Dim newNode As TreeListNode
        Dim k, m As Integer
        Dim s As TreeListNode
        Dim color As Short
        Dim folderNode As TreeListNode
        Dim iconidx1 As Short
        Try
            ds = New DataSet

            ' The query key depends on the tag prefix. "FD" uses the tag, "DR" uses column 1 and
            ' "DV" uses "Docsvault". For "DV" the folder id is then read from column 3 instead of
            ' FOLDERID. Any other tag leaves ds with no tables, so the Tables(1) access below
            ' throws and the error is logged.
            If node.Tag.ToString().Substring(0, 2) = "FD" Then
                ds = objtree.ChildFolderDocs(node.Tag)
            ElseIf node.Tag.ToString().Substring(0, 2) = "DR" Then
                ds = objtree.ChildFolderDocs(node.Item(1))
            ElseIf node.Tag = "DV" Then
                ds = objtree.ChildFolderDocs("Docsvault")
                blnDocsvault = True
            End If
            arrlistFolders = New ArrayList
            ' The loop runs backwards because DeleteNode removes entries from node.Nodes, and
            ' going downwards keeps the remaining indexes valid. Surviving keys are kept in
            ' arrlistFolders to decide later between appending and updating.
            For i = node.Nodes.Count - 1 To 0 Step -1

                ' Children whose tag starts with "DR" are keyed by their Path, and all others by
                ' their Tag.
                If node.Nodes(i).Tag.ToString().Trim().StartsWith("DR") Then
                    j = node.Nodes(i).Item("Path")
                Else
                    j = node.Nodes(i).Tag
                End If
                If IsFileFolderExist(j) Then
                    arrlistFolders.Add(j)
                Else
                    trvExplorer.DeleteNode(node.Nodes(i))
                End If
            Next
            dtsecurity = New DataTable

            ' The second result table holds the security rows. It is named so it can be merged
            ' into dsSecurityRight by name.
            ds.Tables(1).TableName = "Security"

            dtsecurity = ds.Tables("Security")
            ' dsSecurityRight persists across calls and is seeded on first use. Matching
            ' SecurityID/Userid rows are then deleted, committed with AcceptChanges and re-merged
            ' from the fresh table, replacing cached rows with current ones.
            If dsSecurityRight Is Nothing Then
                dsSecurityRight = New DataSet
                dsSecurityRight.Merge(dtsecurity)
            End If
            For k = 0 To dtsecurity.Rows.Count - 1
                drSecurity = dsSecurityRight.Tables(0).Select("SecurityID='" & dtsecurity.Rows(k).Item("SecurityID") & " ' and Userid='" & dtsecurity.Rows(k).Item("Userid") & "'")
                If drSecurity.Length > 0 Then
                    drSecurity(0).Delete()
                End If
            Next
            dsSecurityRight.Tables(0).AcceptChanges()
            dsSecurityRight.Merge(dtsecurity)
            ' arrlistSeID caches SEIDs already granted LIST, so each granted SEID is checked once
            ' per call. Denied SEIDs are not cached and are rechecked on every row.
            For m = 0 To ds.Tables(0).Rows.Count - 1
                If blnDocsvault Then
                    strfolderid = ds.Tables(0).Rows(m).Item(3)
                Else
                    strfolderid = ds.Tables(0).Rows(m).Item("FOLDERID")
                End If
                If Not arrlistSeID.Contains(ds.Tables(0).Rows(m).Item("SEID")) Then
                    drSecurity = dtsecurity.Select("securityid='" & ds.Tables(0).Rows(m).Item("SEID") & "'")
                    If FileFolderRight(ds.Tables(0).Rows(m).Item("SEID"), ds.Tables(0).Rows(m).Item("OWNERID"), MainModule.RIGHT.LIST, Nothing, drSecurity) Then
                        arrlistSeID.Add(ds.Tables(0).Rows(m).Item("SEID"))
                    Else
                        If Not ds.Tables(0).Rows(m).Item("DFID") Is DBNull.Value Then
                            ' A denied "DR" row's node is found by its FOLDERID alone. Other
                            ' denied rows are found by the parent's column 1 plus "\" plus the
                            ' folder id. Either way, an existing node is deleted and the row is
                            ' skipped.
                            If ds.Tables(0).Rows(m).Item("DFID").ToString().Substring(0, 2) = "DR" Then
                                Dim nodename As TreeListNode = trvExplorer.FindNodeByFieldValue("Path", strfolderid)

                                If nodename Is Nothing Then
                                    Continue For
                                End If
                                trvExplorer.DeleteNode(nodename)
                                Continue For
                            End If
                        End If
                        Dim ctrlnode As TreeListNode = trvExplorer.FindNodeByFieldValue("Path", node.Item(1) & "\" & strfolderid)
                        If Not ctrlnode Is Nothing Then
                            trvExplorer.DeleteNode(ctrlnode)
                        End If
                        Continue For
                    End If

                End If
                ' A row not already among the children is appended. "DR" rows take their icon
                ' straight from IconArrayMain with no checkout colour, and their Path is FOLDERID
                ' itself.
                If Not arrlistFolders.Contains(ds.Tables(0).Rows(m).Item("FOLDERID")) Then
                    TmpArr = New ArrayList
                    IconArr = New ArrayList
                    TmpArr.Clear()
                    IconArr.Clear()
                    If Not ds.Tables(0).Rows(m).Item("DFID") Is DBNull.Value Then
                        If ds.Tables(0).Rows(m).Item("DFID").ToString().Substring(0, 2) = "DR" Then
                            iconIDX = IconArrayMain.IndexOf("AUM" & (ds.Tables(0).Rows(m).Item("ICONID")))
                            newNode = trvExplorer.AppendNode(New Object() {ds.Tables(0).Rows(m).Item("DFNAME")}, node.Id, -1, iconIDX, iconIDX)
                            newNode.Tag = ds.Tables(0).Rows(m).Item("DFID")
                            newNode.HasChildren = ds.Tables(0).Rows(m).Item("HASCHILD")
                            newNode.Item("Path") = ds.Tables(0).Rows(m).Item("FOLDERID")
                            newNode.Item("SEID") = ds.Tables(0).Rows(m).Item("SEID")
                            newNode.Item("OWNERID") = ds.Tables(0).Rows(m).Item("OWNERID")
                            newNode.Item("ICONID") = ds.Tables(0).Rows(m).Item("ICONID")
                            newNode.Item("Notes") = ds.Tables(0).Rows(m).Item("NOTES")
                            Continue For
                        End If
                    End If

                    ' Colour 1 means checked out by the current user, 2 means checked out by
                    ' someone else, and 0 means not checked out. GetIconIDX combines it with the
                    ' icon id.
                    If IsCheckOut(ds.Tables(0).Rows(m).Item("FOLDERID")) AndAlso IsCheckoutByMe(ds.Tables(0).Rows(m).Item("FOLDERID")) Then
                        color = 1
                    ElseIf IsCheckOut(ds.Tables(0).Rows(m).Item("FOLDERID")) AndAlso (IsCheckoutByMe(ds.Tables(0).Rows(m).Item("FOLDERID")) = False) Then
                        color = 2
                    Else : color = 0
                    End If

                    iconIDX = GetIconIDX("AUM" & (ds.Tables(0).Rows(m).Item("ICONID")), color, False)

                    newNode = trvExplorer.AppendNode(New Object() {ds.Tables(0).Rows(m).Item("DFNAME")}, node.Id, -1, iconIDX, iconIDX)
                    newNode.Tag = ds.Tables(0).Rows(m).Item("FOLDERID")
                    newNode.HasChildren = ds.Tables(0).Rows(m).Item("HASCHILD")
                    ' Path is built from the parent's column 1. For example, a parent value "A\B"
                    ' and FOLDERID "C" give "A\B\C", which is the same form the lookups above
                    ' search for.
                    newNode.Item("Path") = node.Item(1) & "\" & ds.Tables(0).Rows(m).Item("FOLDERID")
                    newNode.Item("SEID") = ds.Tables(0).Rows(m).Item("SEID")
                    newNode.Item("OWNERID") = ds.Tables(0).Rows(m).Item("OWNERID")
                    newNode.Item("ICONID") = ds.Tables(0).Rows(m).Item("ICONID")
                    newNode.Item("Notes") = ds.Tables(0).Rows(m).Item("NOTES")
                Else
                    ' A row already present is updated in place: icon, Folder name, SEID and
                    ' OWNERID change, while Tag and Path are kept.
                    If Not ds.Tables(0).Rows(m).Item("DFID") Is DBNull.Value Then
                        If ds.Tables(0).Rows(m).Item("DFID").ToString().Substring(0, 2) = "DR" Then
                            folderNode = trvExplorer.FindNodeByFieldValue("Path", strfolderid)

                            iconIDX = IconArrayMain.IndexOf("AUM" & (ds.Tables(0).Rows(m).Item("ICONID")))
                            folderNode.StateImageIndex = iconIDX
                            folderNode.Item("Folder") = ds.Tables(0).Rows(m).Item("DFNAME")
                            folderNode.Item("SEID") = ds.Tables(0).Rows(m).Item("SEID")
                            folderNode.Item("OWNERID") = ds.Tables(0).Rows(m).Item("OWNERID")
                            Continue For

                        End If
                    End If
                    ' Non-"DR" rows are located by the same parent-path-plus-folder-id key used
                    ' when they were appended. If no node matches, nothing is updated.
                    s = trvExplorer.FindNodeByFieldValue("Path", node.Item(1) & "\" & strfolderid)
                    If Not s Is Nothing Then
                        If IsCheckOut(ds.Tables(0).Rows(m).Item("FOLDERID")) AndAlso IsCheckoutByMe(ds.Tables(0).Rows(m).Item("FOLDERID")) Then
                            iconidx1 = 1
                        ElseIf IsCheckOut(ds.Tables(0).Rows(m).Item("FOLDERID")) AndAlso IsCheckoutByMe(ds.Tables(0).Rows(m).Item("FOLDERID")) = False Then
                            iconidx1 = 2
                        Else
                            iconidx1 = 0
                        End If

                        iconIDX = GetIconIDX("AUM" & (ds.Tables(0).Rows(m).Item("ICONID")), iconidx1, False)
                        s.StateImageIndex = iconIDX
                        s.Item("Folder") = ds.Tables(0).Rows(m).Item("DFNAME")
                        s.Item("SEID") = ds.Tables(0).Rows(m).Item("SEID")
                        s.Item("OWNERID") = ds.Tables(0).Rows(m).Item("OWNERID")
                    End If
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try
        ' Dispose sits after the Try block, so it runs whether or not an exception was logged.
        ds.Dispose()
    End Sub

#End Region
End Class
End Namespace
