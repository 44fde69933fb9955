' Works out the drag-and-drop effect shown when something is dragged over a grid whose rows carry
' Path and Name columns. It picks None, Copy or Move from the Tag of the focused tree node, the
' grid row under the pointer and the key state. OutsidetoGridEffect decides without a source node.
' TreetoGridEffect also gets the dragged tree node and compares the drive prefix of its Path with
' the target row's. Both methods write only e.Effect, and on an exception they log it through
' WriteLog and show a message box only when show_error is True.
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class clsGrid

    ''' <summary>
    ''' Branches on focNode.Tag. A KeyState of exactly 9 (left button 1 plus Ctrl 8) gives Copy, and
    ''' any other state gives Move wherever a move is allowed, so Ctrl held together with Shift (13)
    ''' still gives Move.
    ''' </summary>
    Sub OutsidetoGridEffect(ByVal colmView As DevExpress.XtraGrid.Views.Base.ColumnView, ByVal rowHandle As Integer, ByVal focNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByRef e As System.Windows.Forms.DragEventArgs)
        Try
            Select Case focNode.Tag
                Case "LC"
                    ' A negative row handle means the pointer is not over a data row, so under LC
                    ' there is nothing to drop into.
                    If (rowHandle < 0) Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If
                    ' Under LC only rows whose Path equals the current user's My Documents or
                    ' Desktop folder accept a drop, and every other row gets None.
                    If colmView.GetRowCellValue(rowHandle, colmView.Columns("Path")) = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) OrElse _
                      (colmView.GetRowCellValue(rowHandle, colmView.Columns("Path")) = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)) Then
                        If e.KeyState = 9 Then
                            e.Effect = DragDropEffects.Copy
                        Else
                            e.Effect = DragDropEffects.Move
                        End If
                    Else
                        e.Effect = DragDropEffects.None
                    End If
                ' DT and MD accept a drop anywhere, including empty grid space, with no row check.
                Case "DT", "MD"
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        e.Effect = DragDropEffects.Move
                    End If
                Case "MC"
                    ' For MC the empty-space check applies only at tree level 1, so deeper nodes
                    ' accept drops even with no row under the pointer.
                    If focNode.Level = 1 Then
                        If (rowHandle < 0) Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    End If
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        e.Effect = DragDropEffects.Move
                    End If
                ' MWN refuses every drop.
                Case "MWN"
                    e.Effect = DragDropEffects.None
                Case "MN"
                    ' The target row's Name is used to refuse drops onto the Computers Near Me and
                    ' Entire Network entries while the focused node is at level 1.
                    Dim SourceName As String = colmView.GetRowCellValue(rowHandle, colmView.Columns("Name"))
                    If focNode.Level = 1 Then
                        If SourceName = "Computers Near Me" Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        ElseIf SourceName = "Entire Network" Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    End If
                    If focNode.Level = 1 Then
                        If (rowHandle < 0) Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    End If
                    ' At level 2 the focused node's own Folder value is checked, so when it is
                    ' Computers Near Me or Entire Network the whole view refuses drops, whatever
                    ' row is under the pointer.
                    If focNode.Level = 2 Then
                        If focNode.Item("Folder") = "Computers Near Me" Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        ElseIf focNode.Item("Folder") = "Entire Network" Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    End If
                    If focNode.Level = 2 Then
                        If (rowHandle < 0) Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    End If
                    ' Below those two containers, or below an MWN node, a drop must land on a row.
                    ' Under any other parent, empty space is accepted at this point.
                    If focNode.ParentNode.Item("Folder") = "Computers Near Me" Then
                        If (rowHandle < 0) Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    ElseIf focNode.ParentNode.Item("Folder") = "Entire Network" Then
                        If (rowHandle < 0) Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    ElseIf focNode.ParentNode.Tag = "MWN" Then
                        If (rowHandle < 0) Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    End If
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        e.Effect = DragDropEffects.Move
                    End If
                ' DV accepts drops only on a row and always copies, ignoring the key state.
                Case "DV"
                    If (rowHandle < 0) Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If
                    e.Effect = DragDropEffects.Copy
                ' Any tag not listed above gets Copy.
                Case Else
                    e.Effect = DragDropEffects.Copy
            End Select
        Catch ex As Exception
            ' If a step throws, e.Effect keeps whatever value it held before that step.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Makes the same tag-based decision as OutsidetoGridEffect for a dragged tree node. Without
    ''' Ctrl, though, the result also depends on drives: Mid(rowPath, 1, 2) takes the first two
    ''' characters of the target row's Path, and when the node's Path does not start with them the
    ''' effect becomes Copy. For example, a node at D:\Data dropped on a row at C:\Users gives Copy,
    ''' while C:\Temp onto that row gives Move.
    ''' </summary>
    Sub TreetoGridEffect(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal colmView As DevExpress.XtraGrid.Views.Base.ColumnView, ByVal rowHandle As Integer, ByVal focNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByRef e As System.Windows.Forms.DragEventArgs)
        Try
            Select Case focNode.Tag
                Case "MWN"
                    e.Effect = DragDropEffects.None
                Case "LC"
                    If (rowHandle < 0) Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If
                    If colmView.GetRowCellValue(rowHandle, colmView.Columns("Path")) = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) OrElse _
                      (colmView.GetRowCellValue(rowHandle, colmView.Columns("Path")) = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)) Then
                        If e.KeyState = 9 Then
                            e.Effect = DragDropEffects.Copy
                        Else
                            ' Same-drive drops onto Documents or Desktop move, and a drop from a
                            ' different drive is forced to Copy.
                            If Not node.Item("Path").StartsWith((Mid(colmView.GetRowCellValue(rowHandle, colmView.Columns("Path")), 1, 2))) Then
                                e.Effect = DragDropEffects.Copy
                            Else
                                e.Effect = DragDropEffects.Move
                            End If
                        End If
                    Else
                        e.Effect = DragDropEffects.None
                    End If
                ' DT and MD still accept empty space, and the drive test only chooses between Move
                ' and Copy.
                Case "DT", "MD"
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        If Not node.Item("Path").StartsWith((Mid(colmView.GetRowCellValue(rowHandle, colmView.Columns("Path")), 1, 2))) Then
                            e.Effect = DragDropEffects.Copy
                        Else
                            e.Effect = DragDropEffects.Move
                        End If
                    End If
                Case "MC"
                    If focNode.Level = 1 Then
                        If (rowHandle < 0) Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    End If
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        ' Deeper MC nodes follow the same drive rule as the branches above.
                        If Not node.Item("Path").StartsWith((Mid(colmView.GetRowCellValue(rowHandle, colmView.Columns("Path")), 1, 2))) Then
                            e.Effect = DragDropEffects.Copy
                        Else
                            e.Effect = DragDropEffects.Move
                        End If
                    End If
                Case "MN"
                    Dim SourceName As String = colmView.GetRowCellValue(rowHandle, colmView.Columns("Name"))
                    If focNode.Level = 1 Then
                        If SourceName = "Computers Near Me" Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        ElseIf SourceName = "Entire Network" Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    End If
                    If focNode.Level = 1 Then
                        If (rowHandle < 0) Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    End If
                    If focNode.Level = 2 Then
                        If focNode.Item("Folder") = "Computers Near Me" Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        ElseIf focNode.Item("Folder") = "Entire Network" Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    End If
                    If focNode.Level = 2 Then
                        If (rowHandle < 0) Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    End If
                    ' As in OutsidetoGridEffect, only drops under Computers Near Me, Entire
                    ' Network or an MWN parent need a row here.
                    If focNode.ParentNode.Item("Folder") = "Computers Near Me" Then
                        If (rowHandle < 0) Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    ElseIf focNode.ParentNode.Item("Folder") = "Entire Network" Then
                        If (rowHandle < 0) Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    ElseIf focNode.ParentNode.Tag = "MWN" Then
                        If (rowHandle < 0) Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    End If
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        If Not node.Item("Path").StartsWith((Mid(colmView.GetRowCellValue(rowHandle, colmView.Columns("Path")), 1, 2))) Then
                            e.Effect = DragDropEffects.Copy
                        ElseIf node.Tag = "MN" And focNode.Tag = "MN" Then
                            If node.Item("Path").ToString.StartsWith((Mid(colmView.GetRowCellValue(rowHandle, colmView.Columns("Path")), 1, 2))) Then
                                e.Effect = DragDropEffects.Copy
                            Else
                                e.Effect = DragDropEffects.Move
                            End If
                        Else
                            e.Effect = DragDropEffects.Move
                        End If
                    End If
                Case "DV"
                    If (rowHandle < 0) Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If
                    ' For DV, and for unlisted tags below, a node whose root is tagged LC is
                    ' always copied. Other sources follow the Ctrl rule with no drive comparison.
                    If node.RootNode.Tag = "LC" Then
                        e.Effect = DragDropEffects.Copy
                    ElseIf e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        e.Effect = DragDropEffects.Move
                    End If
                Case Else
                    ' Unlike DV, unlisted tags apply no row check, so empty grid space accepts the
                    ' drop.
                    If node.RootNode.Tag = "LC" Then
                        e.Effect = DragDropEffects.Copy
                    ElseIf e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        e.Effect = DragDropEffects.Move
                    End If
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
