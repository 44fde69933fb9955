' Decides which drag-and-drop effects the explorer tree allows, reads the user's task and note
' counters from the database, and opens the new cabinet or folder dialog. trvExplorer_DragOver
' finds the node under the cursor and works out what is being dragged: a tree node, files, or
' otherwise the focused grid row. It then hands off to DropTreelistNodeEffect, FileDropEffect,
' NetworkNodeEffect or DropNodeEffectGrid, which set e.Effect from node tags, tree levels, the
' Ctrl key and drive letters. All of these methods share the form field preNode, and each one logs
' exceptions with WriteLog and shows them only when Show_Error is set.
Imports System.IO
Imports DevExpress.XtraBars
Imports Microsoft.Win32
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports System.Runtime.InteropServices

Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'Sub Proc to enable Drop functionality in treeview for folders
    Private Sub trvExplorer_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trvExplorer.DragEnter, trvExplorer.DragOver
        ' Runs on both DragEnter and DragOver. Any path that does not set e.Effect leaves whatever
        ' value it already had.
        Try
            Dim destinationnode As TreeListNode
            Dim currentlocation As Point
            Dim currentTreeListHitInfo As TreeListHitInfo
            Dim davera As TreeListNode
            Dim ostrNewPath As String
            ' Focus is put back on preNode on every pass, so the grid-drop branch below reads
            ' preNode as trvExplorer.FocusedNode rather than a node the drag passed over.
            trvExplorer.SetFocusedNode(preNode)

            currentlocation = New Point(e.X, e.Y)
            ' e.X and e.Y are screen coordinates, so they are converted to tree client coordinates
            ' before hit testing; a point over empty space gives a Nothing node and ends in None.
            currentTreeListHitInfo = trvExplorer.CalcHitInfo(trvExplorer.PointToClient(currentlocation))
            destinationnode = currentTreeListHitInfo.Node
            If Not destinationnode Is Nothing Then
                If e.Data.GetDataPresent(GetType(DevExpress.XtraTreeList.Nodes.TreeListNode)) Then
                    davera = CType(e.Data.GetData(GetType(DevExpress.XtraTreeList.Nodes.TreeListNode)), DevExpress.XtraTreeList.Nodes.TreeListNode)

                    'if the drop node is same as that as drag node then do nothing
                    If davera.Id = destinationnode.Id Then
                        ' Dropping a node onto itself is refused outright, before any tag rules
                        ' are checked.
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If

                    ' Tags are compared in upper case. "MWN" is kept whole and any other tag is
                    ' cut to its first two letters, so a tag such as "FD123" becomes "FD" and
                    ' falls to Case Else.
                    Select Case If(UCase(CType(davera.Tag, String)) = "MWN", "MWN", UCase(Mid(CType(davera.Tag, String), 1, 2)))
                        'no drop support for LC, DV, DR and Entire network as the
                        'dragged node
                        Case "LC", "DV", "DR", "MWN"
                            e.Effect = DragDropEffects.None
                        Case "MN"
                            'if the Application itself is dragged then no drop
                            If davera.Level = 1 Then
                                e.Effect = DragDropEffects.None
                            ElseIf davera.Level = 2 Then
                                ' Reads the node's "Folder" column value and compares it with
                                ' fixed display names.
                                If davera("Folder") = "Computers Near Me" OrElse davera("Folder") = "Entire Network" Then
                                    e.Effect = DragDropEffects.None
                                Else
                                    DropTreelistNodeEffect(davera, destinationnode, e)
                                End If
                            ElseIf davera.Level = 3 Then
                                ' At level 3 the test is on the parent's Folder value, so every
                                ' child of "Computers Near Me" is refused as a drag source.
                                If davera.ParentNode("Folder") = "Computers Near Me" Then
                                    e.Effect = DragDropEffects.None
                                Else
                                    DropTreelistNodeEffect(davera, destinationnode, e)
                                End If
                            Else
                                'cannot drop the network folders at child time
                                If davera.ParentNode.Tag = "MWN" Then
                                    e.Effect = DragDropEffects.None
                                Else
                                    DropTreelistNodeEffect(davera, destinationnode, e)
                                End If
                            End If
                        ' DT and MD nodes can only be dragged from level 2 down; MC nodes only
                        ' from level 3 down.
                        Case "DT", "MD"
                            If davera.Level = 1 Then
                                e.Effect = DragDropEffects.None
                            Else
                                DropTreelistNodeEffect(davera, destinationnode, e)
                            End If
                        Case "MC"
                            If davera.Level = 1 OrElse davera.Level = 2 Then
                                e.Effect = DragDropEffects.None
                            Else
                                DropTreelistNodeEffect(davera, destinationnode, e)
                            End If
                        Case Else
                            DropTreelistNodeEffect(davera, destinationnode, e)
                    End Select
                    ' A tree-node drag always stops here, so it never reaches the file-drop or
                    ' grid checks below.
                    Exit Sub

                End If

                'if the drop type is not the drag then its a file drop on the tree...
                'check for file drop
                If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                    ' For file drops the tag of the drop target is what counts, since the dragged
                    ' data is only a list of paths.
                    Select Case If(UCase(destinationnode.Tag.ToString) = "MWN", "MWN", UCase(Mid(destinationnode.Tag.ToString, 1, 2)))
                        'no drop on DV, LC or MWN nodes
                        Case "DV", "LC", "MWN"
                            e.Effect = DragDropEffects.None
                        Case "MC" 'cabinet is drop tgt
                            ' MC at level 1 refuses files. Deeper MC nodes, DT, MD and unknown
                            ' tags all defer to FileDropEffect, which chooses by the root node's
                            ' tag.
                            If destinationnode.Level = 1 Then
                                e.Effect = DragDropEffects.None
                            Else
                                FileDropEffect(destinationnode, e)
                            End If
                        Case "DT", "MD"
                            FileDropEffect(destinationnode, e)
                        Case "MN"
                            NetworkNodeEffect(destinationnode, e)
                        Case Else
                            FileDropEffect(destinationnode, e)
                    End Select
                    Exit Sub
                End If


                'drop from grid
                davera = trvExplorer.FocusedNode
                ' These checks compare the whole tag, not a two-letter prefix, so "MC" only
                ' matches a tag that is exactly "MC".
                If davera.Tag = "DV" OrElse davera.Tag = "LC" Then
                    e.Effect = DragDropEffects.None
                ElseIf davera.Tag = "MC" AndAlso davera.Level = 1 Then
                    e.Effect = DragDropEffects.None
                ElseIf davera.Tag = "MWN" Then
                    e.Effect = DragDropEffects.None
                ElseIf davera.Tag = "MN" AndAlso davera.Level = 2 AndAlso davera("Folder") = "Computers Near Me" Then
                    e.Effect = DragDropEffects.None
                Else
                    ' Goes ahead unless exactly one row is selected and its Path is null. The
                    ' focused row's Path then stands for the whole drag.
                    If Not (gvActiveView.SelectedRowsCount = 1 And gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Path")) Is DBNull.Value) Then
                        ostrNewPath = CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Path")))
                        ' Only the last path segment is checked. A focused-row path ending in
                        ' "\Entire Network" is refused when the source tree node is at level 1,
                        ' and "Microsoft Windows Network" is refused at level 2.
                        Select Case System.IO.Path.GetFileName(ostrNewPath)
                            Case "Computers Near Me", "Entire Network"
                                If davera.Level = 1 Then
                                    e.Effect = DragDropEffects.None
                                    Exit Sub
                                End If
                            Case "Microsoft Windows Network"
                                If davera.Level = 2 Then
                                    e.Effect = DragDropEffects.None
                                    Exit Sub
                                End If
                        End Select
                        ' Each Case lists alternatives, so "DV", "LC" and "MWN" are each tested
                        ' for exact equality with the target tag.
                        Select Case destinationnode.Tag
                            Case Is = "DV", "LC", "MWN" 'no drop on DV, LC or MWN nodes
                                e.Effect = DragDropEffects.None
                            Case Is = "DT", "MD" 'if drop is on DRawer node or Subdrawer misc
                                DropNodeEffectGrid(ostrNewPath, destinationnode, e)
                            Case Is = "MC" 'cabinet is drop tgt
                                If destinationnode.Level = 1 Then
                                    e.Effect = DragDropEffects.None
                                Else
                                    DropNodeEffectGrid(ostrNewPath, destinationnode, e)
                                End If
                            Case Is = "MN"
                                DropNodeEffectGrid(ostrNewPath, destinationnode, e)
                            Case Else
                                DropNodeEffectGrid(ostrNewPath, destinationnode, e)
                        End Select
                    Else
                        e.Effect = DragDropEffects.None
                    End If
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub


    'to provide drop effects for folders and subfolders created at various levels in Document vault ,logical cabinet and MS network
    Private Sub DropNodeEffectGrid(ByVal strPath As String, ByVal dropNode As TreeListNode, ByRef e As DragEventArgs)
        ' Sets the effect for dropping a grid path onto dropNode. Within each rule Ctrl usually
        ' forces Copy, and otherwise a path whose first two characters differ from the target's
        ' gives Copy instead of Move.
        Try

            'if drop is Not at root these tag types
            Select Case dropNode.Tag
                ' These targets refuse drops even though the caller already filters them, so the
                ' method can be called directly.
                Case Is = "LC", "MWN", "DV" 'no drop on LC, MWN or DV nodes
                    e.Effect = DragDropEffects.None
                    Exit Sub
                Case Is = "DT", "MD" 'if drop is on DRawer node or Subdrawer misc
                    'SYSTEM DEFAULT IS MOVE, SHIFT KEY ALSO MOVE, CTRL KEY COPY
                    If e.KeyState = 9 Then '9 is left mouse button + ctrl

                        'CtrL key pressed*****
                        e.Effect = DragDropEffects.Copy
                    Else


                        ' Mid(...,1,2) takes the drive prefix of the target's Path. For example,
                        ' "D:\x.doc" dropped on a node with Path "C:\Docs" does not start with
                        ' "C:", so the result is Copy.
                        If Not strPath.StartsWith(Mid(dropNode("Path"), 1, 2)) Then 'if path is not on the same drive
                            e.Effect = DragDropEffects.Copy
                        Else
                            e.Effect = DragDropEffects.Move
                        End If

                    End If
                    Exit Sub

                    'if drop is Not at root
                Case Is = "MC" 'cabinet is drop tgt

                    If dropNode.Level = 1 Then
                        e.Effect = DragDropEffects.None
                    Else

                        'CtrL key pressed*****
                        If e.KeyState = 9 Then

                            ' e.KeyState is 9 only when the left button and Ctrl are held together
                            ' with nothing else; Ctrl+Shift gives 13 and falls to the drive test.
                            e.Effect = DragDropEffects.Copy

                        Else

                            'SYSTEM DEFAULT IS MOVE, SHIFT KEY ALSO MOVE, CTRL KEY COPY

                            'CtrL key pressed not pressed
                            If Not strPath.StartsWith(Mid(dropNode("Path"), 1, 2)) Then 'if path is not on the same drive
                                e.Effect = DragDropEffects.Copy
                            Else
                                e.Effect = DragDropEffects.Move
                            End If

                        End If
                    End If
                    Exit Sub
                Case Is = "MN"

                    ' MN targets go by tree level: level 1 refuses, level 2 refuses the two fixed
                    ' folders, and deeper levels give Copy, never Move.
                    If dropNode.Level = 1 Then
                        e.Effect = DragDropEffects.None

                    ElseIf dropNode.Level = 2 Then
                        If dropNode("Folder") = "Computers Near Me" OrElse dropNode("Folder") = "Entire Network" Then
                            e.Effect = DragDropEffects.None
                        ElseIf e.KeyState = 9 Then
                            e.Effect = DragDropEffects.Copy
                        Else
                            If Not strPath.StartsWith(Mid(dropNode("Path"), 1, 2)) Then 'if path is not on the same drive
                                e.Effect = DragDropEffects.Copy

                            Else
                                e.Effect = DragDropEffects.Move
                            End If

                        End If
                        Exit Sub
                    ElseIf dropNode.Level = 3 Then
                        If dropNode.ParentNode("Folder") = "Computers Near Me" Then

                            e.Effect = DragDropEffects.None
                        Else

                            e.Effect = DragDropEffects.Copy
                        End If
                    Else
                        'cannot drop the network folders at child time
                        If dropNode.ParentNode.Tag = "MWN" Then
                            ' At level 4 and deeper, children of an "MWN" parent refuse drops.
                            e.Effect = DragDropEffects.None
                        Else

                            e.Effect = DragDropEffects.Copy
                        End If
                    End If
                    Exit Sub
                Case Else
                    ' Unlisted tags: Ctrl gives Copy. Otherwise the result is Copy only when the
                    ' source tree's root tag is "LC" and the target's root tag is "DV", and Move
                    ' in every other case.
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                        Exit Sub

                    Else


                        If trvExplorer.FocusedNode.RootNode.Tag = "LC" AndAlso dropNode.RootNode.Tag = "DV" Then

                            e.Effect = DragDropEffects.Copy

                            Exit Sub
                        Else


                            e.Effect = DragDropEffects.Move
                        End If
                    End If

            End Select


        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the effect for a file drop onto an MN node, using the same level and folder rules as
    ''' the MN branch of DropNodeEffectGrid. Here, though, the default is Move rather than a drive
    ''' comparison, and Ctrl gives Copy at every level.
    ''' </summary>
    Public Sub NetworkNodeEffect(ByVal dropNode As TreeListNode, ByVal e As DragEventArgs)
        Try
            If dropNode.Level = 1 Then
                e.Effect = DragDropEffects.None

            ElseIf dropNode.Level = 2 Then
                ' A level-2 node named "Computers Near Me" or "Entire Network" refuses files.
                ' Other level-2 nodes accept them.
                If dropNode("Folder") = "Computers Near Me" OrElse dropNode("Folder") = "Entire Network" Then
                    e.Effect = DragDropEffects.None
                ElseIf e.KeyState = 9 Then
                    e.Effect = DragDropEffects.Copy
                Else
                    e.Effect = DragDropEffects.Move
                End If
                Exit Sub
            ElseIf dropNode.Level = 3 Then
                ' At level 3 the parent's Folder value decides, so anything under "Computers Near
                ' Me" is refused.
                If dropNode.ParentNode("Folder") = "Computers Near Me" Then

                    e.Effect = DragDropEffects.None
                ElseIf e.KeyState = 9 Then

                    e.Effect = DragDropEffects.Copy
                Else

                    e.Effect = DragDropEffects.Move

                End If
            Else
                'cannot drop the network folders at child time
                If dropNode.ParentNode.Tag = "MWN" Then
                    e.Effect = DragDropEffects.None
                ElseIf e.KeyState = 9 Then

                    e.Effect = DragDropEffects.Copy
                Else

                    e.Effect = DragDropEffects.Move

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the file-drop effect from the target's root node tag. Under "LC" it is Move, or Copy
    ''' with Ctrl; under "DV" it is always Copy. Any other root leaves e.Effect unchanged.
    ''' </summary>
    Public Sub FileDropEffect(ByVal dropnode As TreeListNode, ByRef e As DragEventArgs)
        Try
            Select Case dropnode.RootNode.Tag
                Case "LC"
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                        Exit Sub
                    Else
                        e.Effect = DragDropEffects.Move
                        Exit Sub
                    End If

                Case "DV"
                    e.Effect = DragDropEffects.Copy
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Fills NewTasksIn, NewTaskInNotes and NewTaskOutNotes for strUserId from the first row of the
    ''' check_new_task_and_notes procedure. The field and value lists are paired by position.
    ''' </summary>
    Private Sub GetTaskIndicators()
        Dim ArrFields As ArrayList
        Dim ArrValues As ArrayList
        Dim drd As FbDataReader = Nothing
        Try
            ArrFields = New ArrayList
            ArrValues = New ArrayList

            ArrFields.Add("userid")
            ArrValues.Add(strUserId)
            drd = objDB.storeProcedureReader("check_new_task_and_notes", ArrFields, ArrValues)
            ' The result of Read is not checked; if there is no row, Item throws and the handler
            ' logs it, leaving the three counters unchanged.
            drd.Read()
            ' CType to Short throws for values above 32767 or for null, and that also ends in the
            ' log.
            NewTasksIn = CType(drd.Item("newtasksin"), Short)
            NewTaskInNotes = CType(drd.Item("taskinnotes"), Short)
            NewTaskOutNotes = CType(drd.Item("taskoutnotes"), Short)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        Finally
            ' Runs even after an exception, so the reader is closed whenever the call returned
            ' one.
            If drd IsNot Nothing Then drd.Close()
            ArrFields = Nothing
            ArrValues = Nothing
        End Try

    End Sub


    ''' <summary>
    ''' Opens frmNewCabinetFolder from the toolbar, menu, or tree and grid pop-ups, setting it up
    ''' according to the first two letters of the focused tree node's tag. "DV" gives a New Cabinet
    ''' dialog, "DR" passes the node's column-1 value, and "FD" passes the tag itself as a path.
    ''' </summary>
    Private Sub mnuNewCabFol_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnNew.ItemClick, mnuNewCabFol.ItemClick, popNewcabFolGridBlank.ItemClick, popNewCabFolTree.ItemClick
        Try
            Dim newcabform1 As frmNewCabinetFolder
            Dim newcabform2 As frmNewCabinetFolder
            Dim newfolform As frmNewCabinetFolder
            ' blnRightClick stays True while the dialog is modal, and the Finally block always
            ' resets it.
            blnRightClick = True
            'activate right click menu item for tree


            If trvExplorer.FocusedNode.Tag.Substring(0, 2) = "DV" Then
                newcabform1 = New frmNewCabinetFolder(False, "")
                newcabform1.Text = "New Cabinet"
                newcabform1.ShowDialog()
                newcabform1.Dispose()

            ElseIf trvExplorer.FocusedNode.Tag.substring(0, 2) = "DR" Then

                ' With the first argument True, the dialog is set up for a folder. The cabinet
                ' icon picker and its label are hidden, and the name label is changed.
                newcabform2 = New frmNewCabinetFolder(True, CType(trvExplorer.FocusedNode(1), String))
                newcabform2.Text = "New Folder"
                newcabform2.lblName.Text = "Folder Name:"
                newcabform2.cmbIcon.Visible = False
                newcabform2.lblIcon.Visible = False

                newcabform2.ShowDialog()
                newcabform2.Dispose()

            ElseIf trvExplorer.FocusedNode.Tag.substring(0, 2) = "FD" Then
                ' For "FD" nodes the tag holds a path. If that path no longer exists, message A44
                ' is shown and no dialog opens.
                If Not MainModule.IsFileFolderExist(CType(trvExplorer.FocusedNode.Tag, String)) Then
                    XtraMessageBox.Show(Message("A44"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Exit Sub inside Try still runs Finally, so the flag and the focus are
                    ' restored on this path too.
                    Exit Sub
                End If
                newfolform = New frmNewCabinetFolder(True, CType(trvExplorer.FocusedNode.Tag, String))
                newfolform.Text = "New Folder"
                newfolform.lblName.Text = "Folder Name:"
                newfolform.cmbIcon.Visible = False
                newfolform.lblIcon.Visible = False

                newfolform.ShowDialog()
                newfolform.Dispose()

            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        Finally
            ' Focus goes back to preNode unless the command came from the grid, which keeps the
            ' tree on the node the user started from.
            blnRightClick = False
            If Not blnClickOnGrid Then
                trvExplorer.SetFocusedNode(preNode)
            End If
        End Try
    End Sub

End Class
End Namespace
