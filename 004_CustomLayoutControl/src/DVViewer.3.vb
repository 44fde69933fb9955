' Keeps a master grid of documents and its per-document card views of pages in step as the user
' clicks, modifier-clicks, drags and double-clicks. Mouse-down handlers record the document or
' page that was hit, set row selection in the master grid and card selection in the detail views,
' and set the NoActionDocument or NoActionPage flags. The matching mouse-up handlers read those
' flags to restore or clear the selection. GetFocusedDocInfo, GetFocusedPageInfo and
' CurrentPagePosition hold the current focus, and CallFocuseChangeEvent reports each change. Card
' rows can be dragged out as DataRow objects, and right-clicks and double-clicks are raised as
' events.
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base
Imports GalbeRio

Partial Public Class DVViewer
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Completes a Shift or Ctrl click begun in GridView1_MouseDown by putting back the master-row
    ''' selection saved there, so the modifier press leaves the selected documents unchanged.
    ''' </summary>
    Private Sub GridView1_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GridView1.MouseUp
        Try
            If NoActionDocument Then
                ' Wraps the per-row select and unselect calls in one BeginSelection/EndSelection
                ' batch, so every row is set before the selection is treated as finished.
                GridView1.BeginSelection()
                For i As Integer = 0 To GridView1.RowCount - 1
                    If SelectedMasterRows.Contains(i) Then
                        GridView1.SelectRow(i)
                    Else
                        GridView1.UnselectRow(i)
                    End If
                Next
                GridView1.EndSelection()
                ' Clears the flag so a later plain mouse-up does not restore an old snapshot.
                NoActionDocument = False
            End If
            'Page Focused changed
            Me.CallFocuseChangeEvent()
        Catch ex As Exception
            ' Each handler here logs the exception and shows it only when show_error is set, so a
            ' failing click never escapes the event.
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub


    Private Sub GridView1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GridView1.MouseDown
        Try
            ' Only Shift alone or Ctrl alone matches, because ModifierKeys is compared for
            ' equality; Ctrl+Shift together takes the plain-click branch.
            If Windows.Forms.Control.ModifierKeys = Keys.Shift Or Windows.Forms.Control.ModifierKeys = Keys.Control Then
                NoActionDocument = True
                ' Snapshot of the selected master row handles, restored on mouse-up.
                SelectedMasterRows = GridView1.GetSelectedRows()
            Else
                ' A plain press on the master grid drops the card selection in every document's
                ' detail view.
                For i As Integer = 0 To GridView1.RowCount - 1
                    Dim layoutView As LayoutView = TryCast(GridView1.GetDetailView(i, 0), LayoutView)
                    If layoutView IsNot Nothing Then
                        layoutView.ClearSelection()
                    End If
                Next
            End If
            'Page Focused changed
            Me.CallFocuseChangeEvent()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub GridView1_FocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        Try
            ' A negative handle, as when no row is focused, is passed straight to GetDataRow.
            Me.GetFocusedDocInfo = GridView1.GetDataRow(e.FocusedRowHandle)
            Me.CallFocuseChangeEvent()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub LayoutView1_FocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs) Handles LayoutView1.FocusedRowChanged
        Try
            ' DontCallChange lets other code move the card focus without updating page info or
            ' raising the change event.
            If DontCallChange Then Exit Sub
            If e.FocusedRowHandle >= 0 Then
                Dim current_view As LayoutView = CType(sender, LayoutView)
                GetFocusedPageInfo = current_view.GetDataRow(e.FocusedRowHandle)
                ' The page position is 1-based, so handle 0 gives position 1; a handle above 32766
                ' overflows CShort and ends in the Catch.
                CurrentPagePosition = CShort(e.FocusedRowHandle + 1)
            Else
                GetFocusedPageInfo = Nothing
                ' -1 marks that no page is focused, the same value the mouse handlers use.
                CurrentPagePosition = -1
            End If

            Me.CallFocuseChangeEvent()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub


    Private Sub LayoutView1_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LayoutView1.MouseUp
        Try
            ' Releasing the button ends any drag started on mouse-down.
            blnCursorCreated = False
            blnStartDrag = False
            Dim layoutView As LayoutView = DirectCast(sender, LayoutView)
            Dim hitInfo As DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewHitInfo = layoutView.CalcHitInfo(New Point(e.X, e.Y))
            If hitInfo.RowHandle >= 0 Then
                GetFocusedPageInfo = layoutView.GetDataRow(hitInfo.RowHandle)
                CurrentPagePosition = CShort(hitInfo.RowHandle + 1)
                ' Makes the card under the pointer the focused one, overriding the focus that
                ' mouse-down recorded.
                layoutView.FocusedRowHandle = hitInfo.RowHandle
            End If
            ' NoActionPage is set on a Ctrl or Shift press when the selected document had no
            ' selected cards, so the release clears the card selection and the page focus.
            If NoActionPage Then
                layoutView.ClearSelection()
                NoActionPage = False
                GetFocusedPageInfo = Nothing
                CurrentPagePosition = -1
            End If

            'page selection changed
            CallFocuseChangeEvent()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub laYOUTview1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LayoutView1.MouseDown
        Try
            Dim point As Point = New Point(e.X, e.Y)
            ' Mouse coordinates here are relative to the card view that raised the event.
            Dim point2 = Me.GridControl1.PointToClient(point)
            Dim clickedView As LayoutView = CType(sender, LayoutView)
            Dim gridView As DevExpress.XtraGrid.Views.Grid.GridView = TryCast(GridControl1.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
            ' Resets state from any earlier click so flags and the drag origin describe only this
            ' press.
            NoActionPage = False
            NoActionDocument = False
            downhitInfo = Nothing
            Dim viewInfo As LayoutViewInfo = TryCast(clickedView.GetViewInfo(), LayoutViewInfo)
            Dim hitInfo As DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewHitInfo = clickedView.CalcHitInfo(New Point(e.X, e.Y))
            ' The start point is kept only when a card row is hit, and the drag in MouseMove
            ' depends on it.
            blnStartDrag = True
            Dim canDrag As Boolean = False
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If hitInfo.RowHandle >= 0 Then
                    downHitView = clickedView
                    downhitInfo = hitInfo
                    canDrag = True
                    ' Reads the view's focused card, which can still be the previous one at this
                    ' point; LayoutView1_MouseUp then replaces it with the card under the pointer.
                    GetFocusedPageInfo = clickedView.GetDataRow(clickedView.FocusedRowHandle)
                    CurrentPagePosition = CShort(clickedView.FocusedRowHandle + 1)
                Else
                    GetFocusedPageInfo = Nothing
                    CurrentPagePosition = -1
                End If

                'page selection

                If System.Windows.Forms.Control.ModifierKeys <> Keys.Control And System.Windows.Forms.Control.ModifierKeys <> Keys.Shift Then
                    If canDrag Then
                        For i As Integer = 0 To GridView1.RowCount - 1
                            Dim layoutView As LayoutView = TryCast(GridView1.GetDetailView(i, 0), LayoutView)
                            If layoutView IsNot Nothing Then layoutView.ClearSelection()
                            gridView.UnselectRow(i)
                        Next

                        ' SourceRowHandle is the master row whose detail view was clicked.
                        gridView.SelectRow(clickedView.SourceRowHandle)
                        gridView.FocusedRowHandle = clickedView.SourceRowHandle
                        Me.GetPicture()
                    Else
                        For i As Integer = 0 To GridView1.RowCount - 1
                            Dim layoutView As LayoutView = TryCast(GridView1.GetDetailView(i, 0), LayoutView)
                            If layoutView IsNot Nothing Then layoutView.ClearSelection()
                            gridView.UnselectRow(i)
                        Next

                        gridView.FocusedRowHandle = clickedView.SourceRowHandle
                        gridView.SelectRow(clickedView.SourceRowHandle)

                    End If
                ElseIf System.Windows.Forms.Control.ModifierKeys = Keys.Control Then
                    If canDrag Then
                        For i As Integer = 0 To GridView1.RowCount - 1
                            If GridView1.IsRowSelected(i) Then
                                Dim layoutView As LayoutView = TryCast(GridView1.GetDetailView(i, 0), LayoutView)
                                If layoutView IsNot Nothing AndAlso layoutView.SelectedRowsCount > 0 Then
                                    gridView.SelectRow(clickedView.SourceRowHandle)
                                    gridView.FocusedRowHandle = clickedView.SourceRowHandle
                                    Me.GetPicture()
                                Else
                                    NoActionPage = True
                                    Me.GetPicture()

                                End If
                                Exit For

                            End If
                        Next
                    Else
                        ' Ctrl click outside a card toggles the clicked document's selection, but
                        ' only when the first selected document has no selected cards.
                        For i As Integer = 0 To GridView1.RowCount - 1
                            If GridView1.IsRowSelected(i) Then
                                Dim layoutView As LayoutView = TryCast(GridView1.GetDetailView(i, 0), LayoutView)
                                If layoutView IsNot Nothing AndAlso layoutView.SelectedRowsCount > 0 Then
                                Else
                                    If gridView.IsRowSelected(clickedView.SourceRowHandle) Then
                                        gridView.UnselectRow(clickedView.SourceRowHandle)

                                    Else
                                        gridView.SelectRow(clickedView.SourceRowHandle)
                                    End If
                                End If
                                Exit For

                            End If
                        Next
                    End If
                ElseIf System.Windows.Forms.Control.ModifierKeys = Keys.Shift Then
                    If canDrag Then
                        For i As Integer = 0 To GridView1.RowCount - 1
                            If GridView1.IsRowSelected(i) Then
                                Dim layoutView As LayoutView = TryCast(GridView1.GetDetailView(i, 0), LayoutView)
                                If layoutView IsNot Nothing AndAlso layoutView.SelectedRowsCount > 0 Then
                                    gridView.SelectRow(clickedView.SourceRowHandle)
                                    gridView.FocusedRowHandle = clickedView.SourceRowHandle
                                    Me.GetPicture()
                                Else
                                    NoActionPage = True
                                    Me.GetPicture()
                                End If
                                Exit For

                            End If
                        Next
                    End If
                End If

            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                If hitInfo.InCard Then
                    ' Screen coordinates from MousePosition replace e.X and e.Y, so listeners get
                    ' a position that does not depend on the view.
                    Dim page_mouse As New MouseEventArgs(Windows.Forms.MouseButtons.Right, e.Clicks, Windows.Forms.Control.MousePosition.X, Windows.Forms.Control.MousePosition.Y, e.Delta)
                    RaiseEvent PerformPageRightClick(page_mouse)

                ElseIf hitInfo.InBounds Then
                    Dim document_mouse As New MouseEventArgs(Windows.Forms.MouseButtons.Right, e.Clicks, Windows.Forms.Control.MousePosition.X, Windows.Forms.Control.MousePosition.Y, e.Delta)
                    RaiseEvent PerformDocumentRightClick(document_mouse)

                End If
            End If
            ' When the card view is shorter than one card's minimum height, the scroll helper gets
            ' a threshold equal to the view's height and hit info from the master grid at the same
            ' point.
            If viewInfo.Bounds.Height < clickedView.CardMinSize.Height Then
                Dim gHI As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = GridView1.CalcHitInfo(New Point(e.X, e.Y))
                autoScrollHelper_.ScrollThreshold = viewInfo.Bounds.Height
                autoScrollHelper_.ScrollIfNeeded(gHI)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        Finally
            ' Runs after every press, including one that failed.
            OptimizeMemory()
        End Try

    End Sub

    Private Sub laYOUTview1_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LayoutView1.MouseMove
        Try
            Dim layoutView As LayoutView = DirectCast(sender, LayoutView)
            ' A drag starts only after a left-button press on a card, when MouseDown stored
            ' downhitInfo.
            If e.Button = Windows.Forms.MouseButtons.Left And downhitInfo IsNot Nothing Then
                Dim dragSize As Size = System.Windows.Forms.SystemInformation.DragSize
                ' Rectangle of SystemInformation.DragSize centred on the press point. With a 4x4
                ' size and a press at (100,50) it spans x 98 to 101, so a move to x=102 starts the
                ' drag.
                Dim dragRect As New Rectangle(New Point(CInt(downhitInfo.HitPoint.X - dragSize.Width / 2), CInt(downhitInfo.HitPoint.Y - dragSize.Height / 2)), dragSize)
                If Not dragRect.Contains(New Point(e.X, e.Y)) Then
                    ' Guards against a card handle that no longer exists, since rows may have
                    ' changed since the press.
                    If downhitInfo.RowHandle >= layoutView.RowCount Then Exit Sub
                    If layoutView.RowCount = 0 Then Exit Sub
                    Dim datarow As DataRow = layoutView.GetDataRow(downhitInfo.RowHandle)
                    ' The page's DataRow is the drag payload, and DoDragDrop does not return until
                    ' the drop ends.
                    layoutView.GridControl.DoDragDrop(datarow, Windows.Forms.DragDropEffects.Move)
                    ' Clearing the start point stops further moves from starting a second drag.
                    downhitInfo = Nothing
                    ' Marks the move as handled so the view does not also act on it.
                    DXMouseEventArgs.GetMouseArgs(e).Handled = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        Finally
            OptimizeMemory()
        End Try
    End Sub

    Private Sub LayoutView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LayoutView1.DoubleClick
        Try
            Dim _layout As LayoutView = DirectCast(sender, LayoutView)

            ' Raises the event only while a card is selected, passing the focused card's row
            ' rather than the row under the pointer.
            If _layout.SelectedRowsCount > 0 Then
                RaiseEvent PerformDoubleClick(_layout.GetDataRow(_layout.FocusedRowHandle))

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        Finally
            OptimizeMemory()
        End Try

    End Sub
End Class
