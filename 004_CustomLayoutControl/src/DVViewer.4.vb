' Paints the card image cell, sizes and expands the card-style detail views under each master row
' of GridView1, and provides helpers for deleting empty documents, clearing selections and
' deciding whether paste is allowed. Detail views are always fetched from master rows through
' relation index 0, and rows with no detail view are skipped. SetAutoHeight turns detail
' scrollbars off, resizes, and turns them back on. Most methods log errors through WriteLog and
' show a message box only when show_error is set, and several call OptimizeMemory in Finally so it
' runs even after an error.
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo
Imports System.Runtime.InteropServices
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports GalbeRio.ModMain

Partial Public Class DVViewer
    Inherits System.Windows.Forms.UserControl

#Region "Event declaration"
#End Region

#Region "Custom View Methods"
    ''' <summary>
    ''' Only the image field column is painted here. A selected card gets a pnPage frame unless
    ''' NoActionPage is set. An unselected card gets a four-line shadow along its bottom and right
    ''' edges, running from DimGray to LightGray.
    ''' </summary>
    Private Sub LayoutView1_CustomDrawCardFieldValue(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles LayoutView1.CustomDrawCardFieldValue
        Dim viewInfo As DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewInfo
        Dim offset As Short
        Dim selectedRows() As Integer

        Dim view As LayoutView = TryCast(sender, LayoutView)
        selectedRows = view.GetSelectedRows()

        viewInfo = TryCast(view.GetViewInfo(), LayoutViewInfo)

        offset = 4

        If e.Column.FieldName = Me.ImageFieldName Then
            ' Set on every image cell draw, selected or not, to half the cell height.
            SeparatorHeight = e.Bounds.Height / 2
            If view.IsRowSelected(e.RowHandle) Then
                If NoActionPage Then
                    Return
                End If
                ' The frame is pushed out 2 px on each side, so bounds of 10,20,100x80 give a
                ' rectangle at 8,18 sized 104x84.
                e.Graphics.DrawRectangle(pnPage, New Rectangle(e.Bounds.X - 2, e.Bounds.Y - 2, e.Bounds.Width + 4, e.Bounds.Height + 4))
                Return
            Else
                offset = 0
                ' Bottom shadow: each line moves 1 px down and right. With bounds 10,20,100x80,
                ' the lines run at y = 100, 101, 102 and 103.
                e.Graphics.DrawLine(Pens.DimGray, New Point(e.Bounds.X + offset, e.Bounds.Y + e.Bounds.Height + offset), New Point(e.Bounds.X + e.Bounds.Width + offset, e.Bounds.Y + e.Bounds.Height + offset))
                offset += 1
                e.Graphics.DrawLine(Pens.Gray, New Point(e.Bounds.X + offset, e.Bounds.Y + e.Bounds.Height + offset), New Point(e.Bounds.X + e.Bounds.Width + offset, e.Bounds.Y + e.Bounds.Height + offset))
                offset += 1
                e.Graphics.DrawLine(Pens.Silver, New Point(e.Bounds.X + offset, e.Bounds.Y + e.Bounds.Height + offset), New Point(e.Bounds.X + e.Bounds.Width + offset, e.Bounds.Y + e.Bounds.Height + offset))
                offset += 1
                e.Graphics.DrawLine(Pens.LightGray, New Point(e.Bounds.X + offset, e.Bounds.Y + e.Bounds.Height + offset), New Point(e.Bounds.X + e.Bounds.Width + offset, e.Bounds.Y + e.Bounds.Height + offset))
                offset = 0
                ' Right shadow: the first line is at x = X + Width. The next three move 1 px right
                ' and 1 px down, so with the same bounds they sit at x = 110 through 113.
                e.Graphics.DrawLine(Pens.DimGray, New Point(e.Bounds.X + e.Bounds.Width, e.Bounds.Y + offset), New Point(e.Bounds.X + e.Bounds.Width, e.Bounds.Y + e.Bounds.Height + offset))
                offset += 1
                e.Graphics.DrawLine(Pens.Gray, New Point(e.Bounds.X + e.Bounds.Width + offset, e.Bounds.Y + offset), New Point(e.Bounds.X + e.Bounds.Width + offset, e.Bounds.Y + e.Bounds.Height + offset))
                offset += 1
                e.Graphics.DrawLine(Pens.Silver, New Point(e.Bounds.X + e.Bounds.Width + offset, e.Bounds.Y + offset), New Point(e.Bounds.X + e.Bounds.Width + offset, e.Bounds.Y + e.Bounds.Height + offset))
                offset += 1
                e.Graphics.DrawLine(Pens.LightGray, New Point(e.Bounds.X + e.Bounds.Width + offset, e.Bounds.Y + offset), New Point(e.Bounds.X + e.Bounds.Width + offset, e.Bounds.Y + e.Bounds.Height + offset))
            End If
        End If
    End Sub
#End Region

#Region "Memory Management"
    ''' <summary>
    ''' Called from the Finally blocks of most bulk operations below, so it runs once per such call.
    ''' </summary>
    Private Sub OptimizeMemory()
        Try
            Dim MyProc As System.Diagnostics.Process
            MyProc = System.Diagnostics.Process.GetCurrentProcess
            ' Passing -1 for both sizes asks Windows to trim the working set of the current
            ' process.
            SetProcessWorkingSetSize(MyProc.Handle, -1, -1)
        Catch ex As Exception
            ' Without kernel32 (Mono) the trim is skipped: logged like the other helpers, not a box per call.
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Card View height initialization"
    ''' <summary>
    ''' Sets the AutoHeight of all DV Layout detail views
    ''' </summary>
    Public Sub SetAutoHeightAllView()
        ' Invalidates the grid, then resizes each detail view that exists. OptimizeMemory still
        ' runs after an error.
        Dim RowIndex As Short
        Dim view As LayoutView
        Try
            GridControl1.Invalidate()

            For RowIndex = 0 To GridView1.RowCount - 1
                view = CType(GridView1.GetDetailView(RowIndex, 0), LayoutView)
                If Not view Is Nothing Then
                    SetAutoHeight(view)
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            OptimizeMemory()
        End Try
    End Sub

    ''' <summary>
    ''' Minimum card size is AspectRatio scaled by ZoomLevel; for example, 100x140 at zoom 1.5 gives
    ''' 150x210. The partial-card wrap threshold is that width plus 5.
    ''' </summary>
    Private Sub SetAutoHeight(ByVal view As LayoutView)
        If view Is Nothing Then Exit Sub

        Dim viewInfo As DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewInfo
        Dim rows As Short

        Try
            SetScrollVisibility(False)

            view.CardMinSize = New System.Drawing.Size(CInt(AspectRatio.Width * ZoomLevel), CInt(AspectRatio.Height * ZoomLevel))
            view.OptionsView.PartialCardWrapThreshold = view.CardMinSize.Width + 5
            ' In PDFEditor mode, the detail view takes the grid's full height.
            ' ScrollThumbnails(True) is raised only when the grid is taller than the old detail
            ' height.
            If UserControlMode = ControlMode.PDFEditor Then
                If GridControl1.Height > view.DetailHeight Then RaiseEvent ScrollThumbnails(True)
                view.DetailHeight = GridControl1.Height
            Else
                viewInfo = TryCast(view.GetViewInfo(), DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewInfo)
                If viewInfo.VisibleCards.Count > 0 Then
                    If viewInfo.Bounds.Width <> 0 Then
                        ' Rows needed = ceiling of (card width + left and right spacing + 5) ×
                        ' card count ÷ view width. For example, (150 + 5 + 5 + 5) × 10 ÷ 600 =
                        ' 2.75, which rounds up to 3 rows.
                        rows = CInt(Math.Ceiling((viewInfo.VisibleCards.Item(0).Width + viewInfo.VisibleCards.Item(0).Spacing.Left + viewInfo.VisibleCards.Item(0).Spacing.Right + 5) * view.RowCount() / viewInfo.Bounds.Width))
                    Else
                        ' A zero-width view would divide by zero, so one row is assumed.
                        rows = 1
                    End If
                    ' Height per row is the first visible card's height plus its top and bottom
                    ' spacing, with two CardVertInterval gaps added per row. For example, (210 + 5
                    ' + 5) × 3 + 4 × 6 = 684.
                    view.DetailHeight = (viewInfo.VisibleCards.Item(0).Bounds.Height + viewInfo.VisibleCards.Item(0).Spacing.Bottom + viewInfo.VisibleCards.Item(0).Spacing.Top) * rows + view.CardVertInterval * (rows * 2)
                Else
                    ' With no visible card to measure, a fixed height of 144 is used.
                    view.DetailHeight = 144
                End If
            End If
            SetScrollVisibility(True)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Expands every master row. When master rows are hidden, it also zooms each detail view.
    ''' BeginUpdate postpones repainting until the EndUpdate in Finally, which runs even after an
    ''' error so the grid is never left locked.
    ''' </summary>
    Public Sub ViewExpandAll()
        Dim rowHndl As Integer
        Dim LayoutView As LayoutView
        GridView1.BeginUpdate()
        Try
            For rowHndl = 0 To GridView1.RowCount - 1
                GridView1.SetMasterRowExpandedEx(rowHndl, 0, True)
                If Me.MasterRowVisibility = False Then
                    LayoutView = TryCast(GridView1.GetDetailView(rowHndl, 0), LayoutView)
                    LayoutView.ZoomView()
                End If
            Next rowHndl
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            GridView1.EndUpdate()
            OptimizeMemory()
        End Try
    End Sub
#End Region

#Region "Common Method"

    ''' <summary>
    ''' Returns the drag-and-drop state to idle: -1 means no drop target card, and the rectangle and
    ''' hit info are cleared. It then recomputes every detail height, which also triggers
    ''' OptimizeMemory.
    ''' </summary>
    Private Sub ResetObjects()
        Try
            Me.DropTargetCardVisibleIndex = -1
            dropTargetPrevCardVisibleIndex = -1
            re = Rectangle.Empty
            downhitInfo = Nothing
            Cursor.Current = Cursors.Default
            blnCursorCreated = False
            SetAutoHeightAllView()
            gEffect = eEffect.No
            blnStartDrag = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Walks the master rows from last to first, so deleting a row does not shift the handles still
    ''' to be visited. Only rows whose detail view exists and has zero cards are deleted.
    ''' </summary>
    Public Sub DeleteAllEmptyDocument()
        Dim rowHndl As Integer
        Dim LayoutView As LayoutView
        Try
            For rowHndl = GridView1.RowCount - 1 To 0 Step -1
                LayoutView = TryCast(GridView1.GetDetailView(rowHndl, 0), LayoutView)
                If Not LayoutView Is Nothing Then
                    If LayoutView.RowCount = 0 Then
                        GridView1.DeleteRow(rowHndl)
                    End If
                End If
            Next rowHndl
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            OptimizeMemory()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the last master-table row whose primary key equals pk. Exit For stops after that
    ''' single match, so any duplicate keys keep their other rows.
    ''' </summary>
    Private Sub DeleteEmptyDocument(ByVal pk As Integer)
        Dim rowHndl As Short
        Try
            For rowHndl = ds.Tables(MasterTableName).Rows.Count - 1 To 0 Step -1
                If ds.Tables(MasterTableName).Rows(rowHndl).Item(MasterTablePKName) = pk Then
                    Application.DoEvents()
                    ds.Tables(MasterTableName).Rows(rowHndl).Delete()
                    ' AcceptChanges removes the deleted row from the table instead of leaving it
                    ' marked Deleted.
                    ds.Tables(MasterTableName).AcceptChanges()
                    Application.DoEvents()
                    Exit For
                End If
            Next rowHndl
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            OptimizeMemory()
        End Try
    End Sub

    ''' <summary>
    ''' Clears the master selection first, then the selection inside each existing detail view.
    ''' </summary>
    Private Sub ClearGridSelection()
        Dim i As Integer
        Dim detailView As LayoutView
        Try
            GridView1.ClearSelection()
            For i = 0 To GridView1.RowCount - 1
                detailView = TryCast(GridView1.GetDetailView(i, 0), LayoutView)
                If Not detailView Is Nothing Then
                    detailView.ClearSelection()
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            OptimizeMemory()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the DocPageId column only while the table has no columns, so repeated calls do not
    ''' duplicate it. The name set here, CutCopy, is neither of the names that CallFocuseChangeEvent
    ''' accepts for page paste.
    ''' </summary>
    Private Sub CreateCutCopyTable()
        Try
            If dtCopyPaste.Columns.Count = 0 Then
                dtCopyPaste.Columns.Add("DocPageId", System.Type.GetType("System.Int32"))
                dtCopyPaste.TableName = "CutCopy"
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' SetAutoHeight calls this with False before resizing and with True afterwards. True maps to
    ''' Auto and False to Never.
    ''' </summary>
    Sub SetScrollVisibility(ByVal val As Boolean)
        Dim view As LayoutView
        Dim rowHndl As Integer
        Try
            If GridView1 Is Nothing Then Exit Sub
            For rowHndl = 0 To GridView1.RowCount - 1
                view = TryCast(GridView1.GetDetailView(rowHndl, 0), LayoutView)
                ' Rows without a detail view are skipped, and the rows after them are still
                ' updated.
                If view Is Nothing Then Continue For
                If val = True Then
                    view.OptionsBehavior.ScrollVisibility = Base.ScrollVisibility.Auto
                Else
                    view.OptionsBehavior.ScrollVisibility = Base.ScrollVisibility.Never
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Only stores the reference; the ByRef parameter is never reassigned.
    ''' </summary>
    Private Sub SetDataSource(ByRef ds As DataSet)
        Try
            Me.ds = ds
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Links master to child by a column with the master key's name in both tables, so both tables
    ''' must have it. There is no Try here, and adding a second relation named test1 throws to the
    ''' caller.
    ''' </summary>
    Private Sub SetRelationShip()
        'ADD a new DataRelation to DataSet
        Dim objRelation As New DataRelation("test1", ds.Tables(MasterTableName).Columns(MasterTablePKName), ds.Tables(ChildTableName).Columns(MasterTablePKName))
        ds.Relations.Add(objRelation)
    End Sub

    ''' <summary>
    ''' Returns True only when the source exists and the copy succeeds. With overwrite False, an
    ''' existing destination makes File.Copy throw, and the result is False.
    ''' </summary>
    Private Function CopyFile(ByVal src As String, ByVal dst As String, Optional ByVal overwrite As Boolean = False)
        Try
            If IO.File.Exists(src) Then
                IO.File.Copy(src, dst, overwrite)
                Application.DoEvents()
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works out whether paste is enabled and raises FocusChanged with the current selection
    ''' target. Paste is off when the clipboard table is Nothing or empty. For page selection, paste
    ''' is on only when the table is named PCut or PCopy and multiple pages are not selected. For
    ''' document selection, it is on only when at most one master row and not multiple pages are
    ''' selected.
    ''' </summary>
    Private Sub CallFocuseChangeEvent()
        Try
            Dim fc As FocusArg = New FocusArg
            Dim selOn As SelectionOn

            selOn = GetSelectionOn

            If Not dtCopyPaste Is Nothing Then
                If dtCopyPaste.Rows.Count > 0 Then
                    If selOn = SelectionOn.Page Then
                        If dtCopyPaste.TableName = "PCut" Or dtCopyPaste.TableName = "PCopy" Then
                            If IsMultiSelectedPage = True Then
                                fc.PasteState = False
                            Else
                                fc.PasteState = True
                            End If
                        Else
                            fc.PasteState = False
                        End If
                    ElseIf selOn = SelectionOn.Document Then
                        If GridView1.SelectedRowsCount > 1 Then
                            fc.PasteState = False
                        ElseIf IsMultiSelectedPage = True Then
                            fc.PasteState = False
                        Else
                            fc.PasteState = True
                        End If
                    End If
                Else
                    fc.PasteState = False
                End If
            Else
                fc.PasteState = False
            End If

            fc.FocusOn = selOn
            RaiseEvent FocusChanged(fc)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each True call must be matched by a False call, because each EndUpdate ends one BeginUpdate.
    ''' Unmatched True calls leave the grid from repainting.
    ''' </summary>
    Public Sub LockUpdate(ByVal bln As Boolean)
        Try
            If bln = True Then
                GridControl1.BeginUpdate()
            Else
                GridControl1.EndUpdate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

End Class
