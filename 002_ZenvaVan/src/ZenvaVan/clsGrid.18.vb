' Runs the explorer grid's interactive behaviour: an inline rename editor over the focused row,
' row-by-row movement in the multi-row card (layout) view, and an up-folder icon in the list
' view's Icon column header. The rename handlers write the editor text into the focused row's Name
' cell and keep blnRename True while a blank entry forces the editor to stay open. The scroll
' handler and the arrow-key handler both work out how many cards fit in one row from the view info
' of the cards on screen, so their steps follow the current card size and control width. Each
' handler catches exceptions, logs them through GalbeRio.ModMain.WriteLog and shows them in a
' message box only when GalbeRio.ModMain.show_error is set.
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports GdPicture
Imports DevExpress.OfficeSkins.Skins
Imports DevExpress.OfficeSkins
Imports DevExpress.Utils
Imports DevExpress.Skins
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Controls
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraTab.Drawing
Imports DevExpress.XtraTab.ViewInfo
Imports DevExpress.XtraTab
Imports DevExpress.XtraTab.Registrator
Imports System.Drawing
Namespace ZenvaVan
Partial Public Class clsGrid
#Region "Rename"

    ''' <summary>
    ''' Enter commits the edit and Escape drops it; Escape hides the editor without writing to the
    ''' row, so the Name cell keeps its value.
    ''' </summary>
    Private Sub headerEdit_KeyUp(sender As Object, e As KeyEventArgs) Handles headerEdit.KeyUp
        Try
            If e.KeyData = Keys.Enter Then
                ' A blank or whitespace-only name is refused: the cell is briefly set to the blank
                ' text, the editor is reloaded with objMain.strOldObjName, and the second write
                ' puts that old name back into the row.
                If headerEdit.Text.Trim = "" Then
                    lvexplorer.SetFocusedRowCellValue("Name", headerEdit.Text)
                    headerEdit.EditValue = objMain.strOldObjName
                    blnRename = True
                    lvexplorer.SetFocusedRowCellValue("Name", headerEdit.Text)
                    blnRename = True
                    ' The editor is shown and focused again so the user must type a non-blank name
                    ' or press Escape.
                    headerEdit.Show()
                    headerEdit.Focus()
                Else
                    lvexplorer.SetFocusedRowCellValue("Name", headerEdit.Text)
                    headerEdit.Hide()
                    blnRename = False
                End If
            ElseIf e.KeyData = Keys.Escape Then
                headerEdit.Hide()
                blnRename = False
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
       
    End Sub
    ''' <summary>
    ''' Applies the same rules as Enter when focus leaves the editor, so clicking away with a blank
    ''' name restores the old name and pulls focus back into the editor.
    ''' </summary>
    Private Sub headerEdit_Leave(sender As Object, e As EventArgs) Handles headerEdit.Leave
        Try
            If headerEdit.Text.Trim = "" Then
                lvexplorer.SetFocusedRowCellValue("Name", headerEdit.Text)
                headerEdit.EditValue = objMain.strOldObjName
                blnRename = True
                lvexplorer.SetFocusedRowCellValue("Name", headerEdit.Text)
                blnRename = True
                headerEdit.Show()
                headerEdit.Focus()
            Else
                lvexplorer.SetFocusedRowCellValue("Name", headerEdit.Text)
                headerEdit.Hide()
                blnRename = False
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
       
    End Sub
#End Region
#Region "Thumbnail View"
    Private Sub lvexplorer_VisibleRecordIndexChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Layout.Events.LayoutViewVisibleRecordIndexChangedEventArgs) Handles lvexplorer.VisibleRecordIndexChanged
        Try
            ' CALLindex guards against re-entry: setting VisibleRecordIndex below raises this
            ' event again, and with the flag False that nested call does nothing.
            If CALLindex Then
                CALLindex = False
                ' This local lvexplorer hides the field of the same name and refers to the view
                ' that raised the event.
                Dim FirstRowIndex As Integer = 0, RowItemsCount As Short = 0, ViewInfo As LayoutViewInfo, i As Integer, lvexplorer As LayoutView
                lvexplorer = CType(sender, LayoutView)
                ViewInfo = TryCast(lvexplorer.GetViewInfo(), LayoutViewInfo)
                ' Cards in the first visible row share the Y of the first visible card; counting
                ' until the Y changes gives the cards per row. With no visible cards the count
                ' stays 0 and the index is set back to the previous one.
                If ViewInfo.VisibleCards.Count > 0 Then FirstRowIndex = ViewInfo.VisibleCards(0).Y
                For i = 0 To ViewInfo.VisibleCards.Count - 1
                    If FirstRowIndex <> ViewInfo.VisibleCards(i).Y Then Exit For
                    RowItemsCount += 1
                Next
                ' Turns any scroll into a step of one whole row from the previous position, e.g. 4
                ' cards per row with previous index 8 gives 12 when scrolling forward and 4 when
                ' scrolling back.
                If e.PrevVisibleRecordIndex < e.VisibleRecordIndex Then
                    lvexplorer.VisibleRecordIndex = e.PrevVisibleRecordIndex + RowItemsCount
                Else
                    lvexplorer.VisibleRecordIndex = e.PrevVisibleRecordIndex - RowItemsCount
                End If
                CALLindex = True
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
       
    End Sub

    Private Sub gdExplorer_ProcessGridKey(sender As Object, e As KeyEventArgs) Handles gdExplorer.ProcessGridKey
        Try
            ' Only arrow keys in a multi-row layout view are handled; KeyData includes modifiers,
            ' so Shift or Ctrl with an arrow falls through to the default handling.
            If TypeOf gdExplorer.MainView Is LayoutView Then
                If lvexplorer.OptionsView.ViewMode = LayoutViewMode.MultiRow Then
                    If e.KeyData = Keys.Left Or e.KeyData = Keys.Right Or e.KeyData = Keys.Up Or e.KeyData = Keys.Down Then
                        Dim RowItemsCount As Integer, Grid As DevExpress.XtraGrid.GridControl, ViewInfo As LayoutViewInfo, v As LayoutView
                        Grid = TryCast(sender, DevExpress.XtraGrid.GridControl)
                        v = TryCast(Grid.FocusedView, LayoutView)
                        ViewInfo = TryCast(v.GetViewInfo(), LayoutViewInfo)
                        RowItemsCount = 0
                        v.ClearSelection()
                        ' Cards in the first visible row (VisibleRow 0) give the number of cards
                        ' per row.
                        For Each Card As LayoutViewCard In ViewInfo.VisibleCards
                            If Card.VisibleRow = 0 Then RowItemsCount += 1
                        Next

                        Select Case e.KeyData
                            ' Left and Right move one card and wrap around: Left from the first
                            ' card goes to the last, Right from the last goes to the first.
                            Case Keys.Left
                                If v.FocusedRowHandle > 0 Then
                                    v.FocusedRowHandle -= 1
                                Else
                                    v.FocusedRowHandle = v.RowCount - 1
                                End If
                                ' Setting Handled stops the grid's own arrow navigation from
                                ' moving focus a second time.
                                e.Handled = True
                            Case Keys.Right
                                If v.FocusedRowHandle < v.RowCount - 1 Then
                                    v.FocusedRowHandle += 1
                                Else
                                    v.FocusedRowHandle = 0
                                End If
                                e.Handled = True
                            Case Keys.Up
                                ' Up moves one row back, e.g. 5 per row from card 7 gives 2; from
                                ' card 3 the result is -2, so focus jumps to card 0 only if card 0
                                ' is not already visible, and on card 0 nothing moves.
                                Dim newIndex As Integer = v.FocusedRowHandle - RowItemsCount
                                If v.FocusedRowHandle <> 0 Then
                                    If newIndex >= 0 Then
                                        v.FocusedRowHandle = newIndex
                                    ElseIf newIndex < 0 Then
                                        If Not v.IsCardVisible(0) Then v.FocusedRowHandle = 0
                                    End If
                                End If
                                e.Handled = True
                            Case Keys.Down

                                ' Down moves one row forward; when that passes the end, focus goes
                                ' to the last card only if it is not already on it and that card
                                ' is not already visible.
                                Dim newIndex As Integer = v.FocusedRowHandle + RowItemsCount
                                If newIndex <= v.RowCount - 1 Then
                                    v.FocusedRowHandle = newIndex

                                ElseIf v.FocusedRowHandle <> v.RowCount - 1 Then
                                    If newIndex > v.RowCount - 1 AndAlso Not v.IsCardVisible(v.RowCount - 1) Then v.FocusedRowHandle = v.RowCount - 1
                                End If
                                e.Handled = True
                        End Select

                        ' The selection was cleared before moving, so after this only the focused
                        ' card is selected; the repaint shows the new selection.
                        v.SelectRow(v.FocusedRowHandle)
                        v.InvalidateRect(ViewInfo.Bounds)
                    End If
                End If
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
#End Region
#Region "Listview"

    Private Sub gvExplorer_CustomDrawColumnHeader(sender As Object, e As ColumnHeaderCustomDrawEventArgs) Handles gvExplorer.CustomDrawColumnHeader
        Try
            ' The up-folder icon is drawn only while blnShowUPIcon is set, and only over the Icon
            ' column header.
            If blnShowUPIcon Then
                If e.Column Is gvExplorer.Columns("Icon") Then
                    ' The default header is painted first so the icon sits on a normal header
                    ' background; Handled then stops a second default paint from covering it.
                    e.Painter.DrawObject(e.Info)
                    Using image = My.Resources.upfolder_16
                        ' The 16 by 16 icon is inset 4 pixels from the header's top-left corner;
                        ' Using disposes the image after drawing.
                        e.Graphics.DrawImage(image, New Rectangle(e.Bounds.X + 4, e.Bounds.Y + 4, 16, 16))
                    End Using
                    e.Handled = True
                End If
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
#End Region

    Private Delegate Sub Display()
    Public Delegate Function addthumbnail() As Object

End Class
End Namespace
