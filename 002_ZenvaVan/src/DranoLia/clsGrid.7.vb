' Handles drops onto the explorer grid and its window panel, and resets editing state when the
' grid's focused row changes. A drop records whether it is a copy or a move, locates the row under
' the cursor, and then handles one of three payloads: a dragged tree node, files from the shell,
' or anything else, which falls back to the tree's focused node. Each accepted drop goes through
' clsFile.FileCutOrCopy (except file lists, which fill clsFile.copyStr directly) followed by
' clsFile.FilePaste. blnDragOrCopy stays True only for the duration of the handler.
Option Strict OFF
Option Explicit ON

Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports FirebirdSql.Data.FirebirdClient
Imports System.IO
Namespace DranoLia
Partial Public Class clsGrid

    ''' <summary>
    ''' Any drop effect other than Copy, including Move or None, is treated as a move.
    ''' </summary>
    Public Sub gdExplorer_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles gdExplorer.DragDrop, pnlWindow.DragDrop
        Try
            blnDragOrCopy = True
            If e.Effect = DragDropEffects.Copy Then
                blnFlagDragCopy = True '' copy
            Else
                blnFlagDragCopy = False '' move
            End If

            ' The drop point arrives in screen coordinates and is converted to grid-client
            ' coordinates for hit testing; RowHandle is negative when the drop lands outside a
            ' data row.
            Dim gridHitInfo As GridHitInfo = gvExplorer.CalcHitInfo(gdExplorer.PointToClient(New Point(e.X, e.Y)))

            If e.Data.GetDataPresent(GetType(TreeListNode)) Then
                Dim dest As TreeListNode = CType(e.Data.GetData(GetType(TreeListNode)), TreeListNode)
                Dim Source As TreeListNode = objMain.trvExplorer.FocusedNode
                ' Dropping a node onto a row tagged "b" whose Path equals the node's own Path is
                ' rejected. The ElseIf below is checked only when the cursor is not over such a
                ' "b" row.
                If gridHitInfo.RowHandle >= 0 AndAlso gvExplorer.GetRowCellValue(gridHitInfo.RowHandle, "Tag") = "b" Then
                    If dest("Path") = gvExplorer.GetRowCellValue(gridHitInfo.RowHandle, "Path") Then
                        XtraMessageBox.Show(objMain, Message("A58") & dest.GetDisplayText(0) & Message("A59"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

                        blnDragOrCopy = False
                        Exit Sub
                    End If
                ElseIf dest.ParentNode Is Source Then
                    XtraMessageBox.Show(objMain, Message("A58") & dest.GetDisplayText(0) & Message("A59"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    blnDragOrCopy = False
                    Exit Sub
                End If
                ' The drop proceeds only when both the dragged node and the focused tree node
                ' belong to roots tagged "DV" or "LC". Any other pairing falls through silently
                ' with no message.
                Select Case dest.RootNode.Tag
                    Case "DV", "LC"
                        Select Case Source.RootNode.Tag
                            Case "DV", "LC"
                                clsFile.FileCutOrCopy(dest)
                                gvExplorer.FocusedRowHandle = gridHitInfo.RowHandle
                                ' blnClickOnGrid is True only when the drop lands on a row whose
                                ' Tag is not "c". A drop on a "c" row or on empty space (negative
                                ' handle) sets it to False. It is set before FilePaste runs.
                                If gridHitInfo.RowHandle >= 0 Then
                                    If gvExplorer.GetRowCellValue(gridHitInfo.RowHandle, "Tag") <> "c" Then
                                        blnClickOnGrid = True
                                    Else
                                        blnClickOnGrid = False
                                    End If
                                Else
                                    blnClickOnGrid = False
                                End If
                                clsFile.FilePaste()
                        End Select
                End Select
            Else

                ' Shell file drops skip FileCutOrCopy. Their paths become the paste list directly.
                If e.Data.GetDataPresent(DataFormats.FileDrop) Then 'Check is DataFormats (current set of standard data types)

                    Dim FileList As String() = e.Data.GetData(DataFormats.FileDrop) ' Capture data to array

                    ReDim clsFile.copyStr(FileList.Length) ' Resize and Set the Final Count for Global Variable

                    clsFile.copyStr = FileList ' Output the String Value to the Global Variable copyStr
                    gvExplorer.FocusedRowHandle = gridHitInfo.RowHandle
                    'this below code for focus to be lie on row of gda as copy to attach file on gda
                    If gridHitInfo.RowHandle >= 0 Then
                        If gvExplorer.GetRowCellValue(gridHitInfo.RowHandle, "Tag") <> "c" Then
                            blnClickOnGrid = True
                        Else
                            blnClickOnGrid = False
                        End If
                    Else
                        blnClickOnGrid = False
                    End If
                    clsFile.FilePaste()
                Else

                    ' For any other payload, the tree's focused node is the target and is also
                    ' kept in cutNode. Only "LC" and "DV" roots are handled.
                    Dim dest As TreeListNode = objMain.trvExplorer.FocusedNode
                    cutNode = dest
                    Dim arrRows() As Integer
                    arrRows = gvExplorer.GetSelectedRows()

                    Select Case dest.RootNode.Tag
                        Case "LC", "DV"
                            clsFile.FileCutOrCopy(dest)
                            gvExplorer.FocusedRowHandle = gridHitInfo.RowHandle
                            clsFile.FilePaste()
                    End Select

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        Finally
            ' Runs on every exit, including the early Exit Sub paths and exceptions, so the drag
            ' flag never stays set.
            blnDragOrCopy = False
        End Try
    End Sub


    Private Sub gvExplorer_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvExplorer.FocusedRowChanged
        Try
            ' Invoke runs SetFocusCode synchronously on objMain's UI thread before this handler
            ' returns.
            Dim DelegatesetFocusCode As New Display(AddressOf SetFocusCode)
            objMain.Invoke(DelegatesetFocusCode)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then

                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub SetFocusCode()
        Try
            ' With no active view, rename and edit state are left unchanged.
            If objMain.gvActiveView Is Nothing Then Exit Sub
            blnRename = False
            ' Moving focus to another row ends any rename in progress: the view becomes read-only
            ' and selection inversion is turned off before the status bar is refreshed.
            objMain.gvActiveView.OptionsBehavior.Editable = False
            objMain.gvActiveView.OptionsSelection.InvertSelection = False
            StatusbarDisplay()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then

                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub gvExplorer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvExplorer.MouseDown
        Try
            ' Every mouse press on the view marks the grid as the click source, whatever state an
            ' earlier drop left behind.
            blnClickOnGrid = True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then

                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
