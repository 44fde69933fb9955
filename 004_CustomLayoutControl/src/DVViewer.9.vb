Imports GalbeRio
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Layout

Partial Public Class DVViewer

    Public Sub New()
        InitializeComponent()
        ' The pens and brushes the paint handlers draw with: the focused document's border, the
        ' selected page's frame, the drop-position separator and the veil over cut documents.
        pnDoc = New Pen(Color.Orange, 2)
        pnPage = New Pen(Color.Orange, 2)
        brSeparator = New SolidBrush(Color.Orange)
        brCut = New SolidBrush(Color.FromArgb(128, Color.White))
    End Sub

    ''' <summary>
    ''' The drag cursor: the dragged page image, with the copy mark (a plus sign in the lower right
    ''' corner) when the drop copies instead of moving.
    ''' </summary>
    Private Function CreateCursor(ByVal image As Image, ByVal move As Boolean) As Cursor
        Try
            Using map As New Bitmap(image)
                If Not move Then
                    Using g As Graphics = Graphics.FromImage(map)
                        Dim rct As New Rectangle(map.Width - 12, map.Height - 12, 10, 10)
                        g.FillRectangle(Brushes.White, rct)
                        g.DrawRectangle(Pens.Black, rct)
                        g.DrawLine(Pens.Black, rct.Left + 2, rct.Top + 5, rct.Right - 2, rct.Top + 5)
                        g.DrawLine(Pens.Black, rct.Left + 5, rct.Top + 2, rct.Left + 5, rct.Bottom - 2)
                    End Using
                End If
                Return CreateCursorNoResize(map)
            End Using
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Kept for the first document's page view while pages are dragged.
    ''' </summary>
    Public Class LVAutoScrollHelper
        Private ReadOnly _view As LayoutView

        Public Sub New(ByVal view As LayoutView)
            _view = view
        End Sub
    End Class

End Class

''' <summary>
''' Scrolls the master grid one row when a press or drag comes within ScrollThreshold pixels of
''' its top or bottom edge.
''' </summary>
Public Class AutoScrollHelper
    Private ReadOnly _view As GridView

    Public Property ScrollThreshold As Integer = 20

    Public Sub New(ByVal view As GridView)
        _view = view
    End Sub

    Public Sub ScrollIfNeeded(ByVal hitInfo As GridHitInfo)
        Dim rct As Rectangle = _view.GridControl.ClientRectangle
        If hitInfo.HitPoint.Y <= rct.Top + ScrollThreshold Then
            If _view.TopRowIndex > 0 Then _view.TopRowIndex -= 1
        ElseIf hitInfo.HitPoint.Y >= rct.Bottom - ScrollThreshold Then
            _view.TopRowIndex += 1
        End If
    End Sub
End Class
