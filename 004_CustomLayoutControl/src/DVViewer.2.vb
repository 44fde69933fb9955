' Implements the drag-and-drop, selection and drawing logic of a master-detail viewer in which
' each master grid row is a document and its LayoutView detail holds that document's page cards.
' Most members walk every master row of GridView1 and fetch its first detail view with
' GetDetailView(i, 0), skipping rows whose detail is not a LayoutView. Selection state is read
' from both levels: selected master rows are documents, and selected cards in their detail views
' are pages. A drop rewrites page rows in the child DataTable with fractional order values and
' then raises DragDropPerformed. The Paint and CustomDrawCell handlers draw selection borders, cut
' highlights and document title bars based on that same state.
Imports CustomLayoutControl.CLC.DX.XtraLayout
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Registration
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Drawing
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Layout
Imports GalbeRio.ModMain
Partial Public Class DVViewer
    Inherits System.Windows.Forms.UserControl

    Public Property PageOrderFieldName As String

    Public Property DocOrderFieldName As String

    Public Property DocFieldName As String
    Public Property ImageFieldName As String

    Public Property LookandFeel() As DevExpress.LookAndFeel.UserLookAndFeel
        Set(ByVal value As DevExpress.LookAndFeel.UserLookAndFeel)
            _LookandFeel = value
            ' Besides storing the value, this copies it into the application-wide default look and
            ' feel, so it also affects every other DevExpress control that uses the default.
            DevExpress.LookAndFeel.UserLookAndFeel.Default.Assign(value)
        End Set
        Get
            Return _LookandFeel
        End Get
    End Property

#Region "Drag & Drop"

    Private _PageSplitted As Boolean = True

    Private Property dropTargetPrevCardVisibleIndex() As Integer
        Get
            Return dropTargetPrevCardVisibleIndex_Renamed
        End Get
        Set(ByVal value As Integer)
            dropTargetPrevCardVisibleIndex_Renamed = value
        End Set
    End Property

    Private Property DropTargetCardVisibleIndex() As Integer
        Get
            Return dropTargetCardVisibleIndex_Renamed
        End Get
        Set(ByVal value As Integer)
            dropTargetCardVisibleIndex_Renamed = value
        End Set
    End Property

    Private Property DropTargetMasterRowIndex() As Integer
        Get
            Return dropTargetMasterRowIndex_Renamed
        End Get
        Set(ByVal value As Integer)
            dropTargetMasterRowIndex_Renamed = value
        End Set
    End Property

    Private Property DropTargetPrevMasterRowIndex() As Integer
        Get
            Return dropTargetMasterPrevRowIndex_Renamed
        End Get
        Set(ByVal value As Integer)
            dropTargetMasterPrevRowIndex_Renamed = value
        End Set
    End Property

    Private Property SelectedMasterRows As Integer()
        Get
            Return _SelectedMasterRows
        End Get
        Set(ByVal value As Integer())
            _SelectedMasterRows = value
        End Set
    End Property

#End Region

#Region "Selections"

    Private Property NoActionPage As Boolean
        Get
            Return _NoActionPage
        End Get
        Set(ByVal value As Boolean)
            _NoActionPage = value
        End Set
    End Property

    Private Property NoActionDocument As Boolean
        Get
            Return _NoActionDocument
        End Get
        Set(ByVal value As Boolean)
            _NoActionDocument = value
        End Set
    End Property


    ''' <summary>
    ''' Page-level selection wins: the result is Page as soon as any selected document has at least
    ''' one selected card, Document if only master rows are selected, and NoSelection otherwise.
    ''' </summary>
    Private ReadOnly Property GetSelectionOn() As SelectionOn
        Get
            For i As Integer = 0 To Me.GridView1.RowCount - 1
                If Me.GridView1.IsRowSelected(i) Then
                    Dim view = TryCast(Me.GridView1.GetDetailView(i, 0), LayoutView)
                    If view IsNot Nothing AndAlso view.SelectedRowsCount > 0 Then
                        Return SelectionOn.Page
                    End If
                End If
            Next
            If Me.GridView1.SelectedRowsCount > 0 Then
                Return SelectionOn.Document
            End If
            Return SelectionOn.NoSelection
        End Get
    End Property

#End Region



#Region "Mouse-Cursor"

    Private Property gEffect As eEffect
        Get
            Return _gEffect
        End Get
        Set(ByVal Eff As eEffect)
            ' The cursor is rebuilt only when the effect actually changes, so repeated assignments
            ' during a drag do not recreate it; the Boolean passed to CreateCursor is True only
            ' for Move.
            If _gEffect <> Eff Then
                _gEffect = Eff
                If _gEffect = eEffect.Move Then
                    newcur = CreateCursor(ImageTransp(CurImage), True)
                Else
                    newcur = CreateCursor(ImageTransp(CurImage), False)
                End If
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Counts only cards inside selected documents, and stops as soon as more than one is found, so
    ''' the result is True from two selected pages upward.
    ''' </summary>
    Private ReadOnly Property IsMultiSelectedPage As Boolean
        Get
            Dim PageCnt As Int16 = 0
            Dim view As LayoutView
            For i As Integer = 0 To Me.GridView1.RowCount - 1
                If Me.GridView1.IsRowSelected(i) Then
                    view = TryCast(Me.GridView1.GetDetailView(i, 0), LayoutView)
                    If view IsNot Nothing AndAlso view.SelectedRowsCount > 0 Then
                        PageCnt += view.SelectedRowsCount
                        If PageCnt > 1 Then
                            Exit For
                        End If
                    End If
                End If
            Next
            If PageCnt >= 2 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Private Function GetMaxDocId() As Integer
        Try
            ' Returns one above the largest primary key in the master table, for use as the next
            ' document id; any exception is logged, optionally shown, and yields 0.
            Return CInt(ds.Tables(MasterTableName).AsEnumerable().Select(Function(dr) dr(MasterTablePKName)).Max + 1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return 0
        End Try
    End Function

    Public Function GetMaxPageId() As Integer
        Try
            ' Same scheme as GetMaxDocId, applied to the child (page) table's primary key.
            Return CInt(ds.Tables(ChildTableName).AsEnumerable().Select(Function(dr) dr(ChildTablePKName)).Max + 1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return 0
        End Try
    End Function
    Public Sub ResetPageCounter(Optional cnt As Integer = 0)
        MaxPageId = cnt
    End Sub
    Public Sub ResetDocCounter(Optional cnt As Integer = 0)
        MaxDocId = cnt
    End Sub


    Public Property CurrentPagePosition As Int16
        Get
            Return _CurrentPagePosition
        End Get
        Set(ByVal value As Int16)
            _CurrentPagePosition = value
        End Set
    End Property


    Public Property UserControlMode As ControlMode
        Get
            Return _UserControlMode
        End Get
        Set(ByVal value As ControlMode)
            _UserControlMode = value
        End Set
    End Property


    Public ReadOnly Property GetFocusedDocumentPageCount As Int16
        Get
            ' Returns -1 when the focused document has no LayoutView detail, for example when its
            ' row has no detail view.
            Dim view = TryCast(Me.GridView1.GetDetailView(Me.GridView1.FocusedRowHandle, 0), LayoutView)
            If view Is Nothing Then Return -1
            Return view.RowCount
        End Get
    End Property

    Public Property GetFocusedPageInfo As DataRow
        Get
            Return _GetFocusedPageInfo
        End Get
        Set(ByVal value As DataRow)
            _GetFocusedPageInfo = value
        End Set
    End Property

    Public Property GetFocusedDocInfo As DataRow
        Get
            Return _GetFocusedDocInfo
        End Get
        Set(ByVal value As DataRow)
            _GetFocusedDocInfo = value
        End Set
    End Property

    Public Property AspectRatio As SizeF
        Get
            Return _aspectRatio
        End Get
        Set(ByVal value As SizeF)
            _aspectRatio = value
        End Set
    End Property

    Public Property SeparatorHeight As Double
        Get
            Return _SeparatorHeight
        End Get
        Set(ByVal value As Double)
            _SeparatorHeight = value
        End Set
    End Property

    Public Property MaxThumbnailSize As Integer
        Get
            Return _MaxThumbnailSize
        End Get
        Set(ByVal value As Integer)
            _MaxThumbnailSize = value
            ' AspectRatio is read here at set time, so it must be assigned before this property;
            ' e.g. size 200 with ratio (0.75, 1) gives a maximum of 150 by 200.
            ThumnailMaxWidth = _MaxThumbnailSize * AspectRatio.Width
            ThumnailMaxHeight = _MaxThumbnailSize * AspectRatio.Height
        End Set
    End Property

    Public ReadOnly Property GetSelectedPageCount() As Int32
        Get
            Dim SelectedPages As Int32 = 0
            Dim view As LayoutView
            ' Unlike IsMultiSelectedPage, this counts selected cards in every detail view, whether
            ' or not the owning document row is selected.
            For i As Int32 = 0 To Me.GridView1.RowCount - 1
                view = TryCast(Me.GridView1.GetDetailView(i, 0), LayoutView)
                If view IsNot Nothing Then
                    SelectedPages += view.SelectedRowsCount
                End If
            Next
            Return SelectedPages
        End Get
    End Property

    Public ReadOnly Property GetSelectedPageInfo As ArrayList
        Get
            If Me.GridView1 Is Nothing Then Return Nothing
            ' The same ArrayList instance is cleared and refilled on each read, so a list returned
            ' earlier changes when the property is read again.
            _GetSelectedPageInfo.Clear()
            Dim view As LayoutView
            For i As Int32 = 0 To Me.GridView1.RowCount - 1
                view = TryCast(Me.GridView1.GetDetailView(i, 0), LayoutView)
                If view IsNot Nothing Then
                    Dim intSelectedRows() = view.GetSelectedRows
                    For j As Int16 = 0 To intSelectedRows.Count - 1
                        _GetSelectedPageInfo.Add(view.GetDataRow(intSelectedRows(j)))
                    Next
                End If
            Next
            Return _GetSelectedPageInfo
        End Get
    End Property

    Public ReadOnly Property GetSelectedDocInfo As ArrayList
        Get
            If Me.GridView1 Is Nothing Then Return Nothing
            ' Also reuses a single list field, holding the DataRow of each selected master row in
            ' row-handle order.
            _GetSelectedDocInfo.Clear()
            For i As Int32 = 0 To Me.GridView1.RowCount - 1
                If Me.GridView1.IsRowSelected(i) Then
                    _GetSelectedDocInfo.Add(Me.GridView1.GetDataRow(i))
                End If
            Next
            Return _GetSelectedDocInfo
        End Get
    End Property


    Public Property ZoomLevel As Int16
        Get
            Return _ZoomLevel
        End Get
        Set(ByVal value As Int16)
            ' Values above MaxThumbnailSize are ignored without error, and the views are re-laid
            ' out only when the value is accepted.
            If value <= MaxThumbnailSize Then
                _ZoomLevel = value
                SetAutoHeightAllView()
            End If
        End Set
    End Property


    Public Property Transparancy As Int16
        Get
            Return _Transparancy
        End Get
        Set(ByVal value As Int16)
            _Transparancy = value
        End Set
    End Property

    Public Property SetReadOnly() As Boolean
        Get
            Return _ReadOnly
        End Get
        Set(ByVal value As Boolean)
            ' The stored flag is the negation of the assigned value and drives AllowDrop, so
            ' assigning True turns dropping off and the getter then returns False.
            _ReadOnly = Not value
            Me.GridControl1.AllowDrop = _ReadOnly
        End Set

    End Property

    Public Property MasterRowVisibility As Boolean
        Get
            Return _MasterRowVisibility
        End Get
        Set(ByVal value As Boolean)
            ' Showing master rows turns off detail zooming, so each document keeps its title row
            ' above its cards; all details are then expanded again.
            Me.GridView1.OptionsDetail.AllowZoomDetail = Not value
            Me.GridView1.OptionsDetail.AutoZoomDetail = Not value
            _MasterRowVisibility = value
            ViewExpandAll()
        End Set
    End Property

    Private Sub GridControl1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles GridControl1.DragDrop
        Try

            Dim grid As GridControl = DirectCast(sender, GridControl)
            Dim hitInfo1 As ViewInfo.LayoutViewHitInfo
            Dim pt As System.Drawing.Point = DirectCast(grid.PointToClient(New System.Drawing.Point(e.X, e.Y)), System.Drawing.Point)
            Dim pView As LayoutView = TryCast(grid.GetViewAt(pt), LayoutView)
            Dim selRows() As Integer, i As Integer, j As Integer, k As Integer
            Dim dropTargetPage As Double, dropTargetNextPage As Double, AddedPageOrder As Double, PageDiffAfterDragDrop As Double
            Dim SelectRows As Integer = 1
            Dim PageSelectedInFrom As Int32
            Dim dtClone As DataTable
            Dim dr As DataRow
            If pView Is Nothing Then Exit Sub

            ' A single page dropped back on its own view, right at or just before its focused
            ' card, would not change the order, so the drag state is reset and nothing is moved.
            If IsMultiSelectedPage = False AndAlso pView Is downHitView AndAlso ((dropTargetPrevCardVisibleIndex = downHitView.FocusedRowHandle) Or (dropTargetPrevCardVisibleIndex + 1 = downHitView.FocusedRowHandle)) Then
                ResetObjects()
                Exit Sub
            End If

            hitInfo1 = pView.CalcHitInfo(New Point(e.X, e.Y))

            ' With -111 the drop goes before the first card: the new orders fall between the first
            ' card's order minus 1 and that order.
            If dropTargetPrevCardVisibleIndex = -111 Then
                PageSelectedInFrom = 0
                dropTargetPage = Convert.ToDouble(pView.GetRowCellValue(PageSelectedInFrom, PageOrderFieldName))
                dropTargetNextPage = dropTargetPage - 1
                SelectRows = 1
            Else
                PageSelectedInFrom = dropTargetPrevCardVisibleIndex
                dropTargetNextPage = Convert.ToDouble(pView.GetRowCellValue(PageSelectedInFrom, PageOrderFieldName))
                ' Dropping after the last card has no following card, so the upper bound becomes
                ' the last order plus 1.
                If (PageSelectedInFrom + 1) = pView.RowCount Then
                    dropTargetPage = dropTargetNextPage + 1
                    SelectRows = PageSelectedInFrom + 1
                Else
                    SelectRows = PageSelectedInFrom + 2
                    dropTargetPage = pView.GetRowCellValue(PageSelectedInFrom + 1, PageOrderFieldName)
                End If
            End If

            ' The gap between the two neighbouring orders is split evenly among the moved pages;
            ' e.g. neighbours 3 and 4 with two selected pages give a step of 1/3, so the pages get
            ' 3.333 and 3.667.
            AddedPageOrder = CDbl(dropTargetPage - dropTargetNextPage) / CDbl(GetSelectedPageCount + 1)

            dtClone = New DataTable
            dtClone = ds.Tables(ChildTableName).Clone
            ' Sorting the clone's view by page order keeps the moved pages in their original
            ' relative order when they are re-added.
            dtClone.DefaultView.Sort = PageOrderFieldName
            SetScrollVisibility(False)
            Dim view As LayoutView
            ' Every detail view is visited, so selected pages from several documents can be moved
            ' in one drop; dropTargetNextPage keeps growing across documents, so the orders never
            ' collide.
            For i = 0 To Me.GridView1.RowCount - 1
                view = TryCast(Me.GridView1.GetDetailView(i, 0), LayoutView)
                If view Is Nothing Then Continue For
                ' The clone is emptied per document, so it only holds that document's selected
                ' pages.
                dtClone.Rows.Clear()

                selRows = view.GetSelectedRows

                For j = 0 To view.SelectedRowsCount - 1
                    dtClone.ImportRow(view.GetDataRow(selRows(j)))
                Next
                ' Deleting from the last selected handle backwards keeps a removal from shifting
                ' the handles of rows still waiting to be deleted.
                For k = view.SelectedRowsCount - 1 To 0 Step -1
                    view.DeleteRow(selRows(k))
                Next
                For j = 0 To dtClone.DefaultView.Count - 1
                    dropTargetNextPage += AddedPageOrder
                    dr = ds.Tables(ChildTableName).NewRow
                    dr(PageOrderFieldName) = dropTargetNextPage
                    ' Each moved page is re-created as a new child row that keeps its own key,
                    ' file name and image but takes the target document's key and the new
                    ' fractional order.
                    dr(MasterTablePKName) = pView.SourceRow(MasterTablePKName)
                    dr(ChildTablePKName) = dtClone.DefaultView(j).Row(ChildTablePKName)
                    dr("FileName") = dtClone.DefaultView(j).Row("FileName")
                    dr(ImageFieldName) = dtClone.DefaultView(j).Row(ImageFieldName)
                    ds.Tables(ChildTableName).Rows.Add(dr)

                    PageSelectedInFrom += 1
                Next
            Next
            ' Accepting changes marks the deletions and inserts as committed in the DataSet, so
            ' the move leaves no pending row states.
            ds.Tables(ChildTableName).AcceptChanges()
            ' selRows here is the selection of the last detail view visited in the loop, and
            ' SelectRows is the position worked out above from the drop target.
            RaiseEvent DragDropPerformed(selRows, SelectRows)
            ResetObjects()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        Finally
            OptimizeMemory()
        End Try
    End Sub

    Private Sub GridControl1_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles GridControl1.GiveFeedback
        Try
            ' Turning off the default cursors lets the custom cursor built in gEffect stay visible
            ' during the drag.
            e.UseDefaultCursors = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub


    Private Sub GridControl1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GridControl1.Paint
        Try
            ' The separator rectangle marking the drop position is only painted when no target
            ' card is set.
            If (DropTargetCardVisibleIndex = -1) Then
                If re <> System.Drawing.Rectangle.Empty Then
                    e.Graphics.FillRectangle(brSeparator, re)
                End If
            End If

            If UserControlMode = ControlMode.PDFEditor Then Exit Sub 'Used to disable unneeded painting (CPU usage)

            Dim grid As GridControl = DirectCast(sender, GridControl)
            Dim baseView As GridView = TryCast(grid.MainView, GridView)
            Dim view As LayoutView
            Dim m_bounds As ViewInfo.LayoutViewInfo
            Dim borderBounds As Rectangle
            Dim k As Int32
            For i = 0 To Me.GridView1.RowCount - 1
                view = TryCast(Me.GridView1.GetDetailView(i, 0), LayoutView)
                If view IsNot Nothing Then
                    m_bounds = TryCast(view.GetViewInfo(), ViewInfo.LayoutViewInfo)
                    ' Selected documents get a lighter background; when such a document has no
                    ' selected cards, a border is drawn around it instead, unless NoActionDocument
                    ' is set.
                    If Me.GridView1.IsRowSelected(i) Then
                        view.Appearance.ViewBackground.BackColor = Color.WhiteSmoke

                        If view.GetSelectedRows().Count = 0 Then
                            If NoActionDocument = False Then
                                borderBounds = m_bounds.ClientBounds()
                                ' The border is moved up and lengthened by one master row height
                                ' so it also encloses the document's title row.
                                borderBounds.Y = borderBounds.Y - baseView.RowHeight
                                borderBounds.Height += baseView.RowHeight
                                e.Graphics.DrawRectangle(pnDoc, borderBounds)
                            End If
                        End If
                    Else
                        If view IsNot Nothing Then view.Appearance.ViewBackground.BackColor = Color.Gainsboro
                    End If

                    ' While the copy/paste table is named "DCut", every document whose key matches
                    ' a row's DocPageId is overlaid with the cut brush, marking it as pending a
                    ' cut.
                    If dtCopyPaste.TableName = "DCut" Then
                        For k = 0 To dtCopyPaste.Rows.Count - 1
                            If Convert.ToInt32(dtCopyPaste.Rows(k).Item("DocPageId")) = Convert.ToInt32(GridView1.GetRowCellValue(i, GridView1.Columns(MasterTablePKName))) Then
                                e.Graphics.FillRectangle(brCut, m_bounds.ClientBounds)
                            End If
                        Next
                    End If
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the default drawing of the document title cell with a vertical gradient bar showing
    ''' the title and the detail view's page count.
    ''' </summary>
    Private Sub GridView1_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles GridView1.CustomDrawCell

        If e.Column.FieldName = DocFieldName Then
            Dim Mview As GridView = DirectCast(sender, GridView)
            Dim view As LayoutView = TryCast(Mview.GetDetailView(e.RowHandle, 0), LayoutView)
            If view Is Nothing Then Exit Sub
            ' The previous title brush is disposed before a new one is created, so only one brush
            ' is held between paints.
            If brDocTitle IsNot Nothing Then brDocTitle.Dispose()
            Dim fntTitle As New Font(e.Appearance.Font, FontStyle.Bold)
            If Mview.IsRowSelected(e.RowHandle) Then
                ' With NoActionDocument set, a selected row is highlighted in orange only if it is
                ' also in SelectedMasterRows; otherwise it is drawn with the unselected colours.
                If NoActionDocument = True Then
                    If SelectedMasterRows.Contains(e.RowHandle) Then
                        brDocTitle = New Drawing2D.LinearGradientBrush(e.Bounds, Color.Orange, Color.NavajoWhite, Drawing2D.LinearGradientMode.Vertical)
                        e.Graphics.FillRectangle(brDocTitle, e.Bounds)
                        e.Graphics.DrawString(" " & e.DisplayText & "          [Page Count: " & view.RowCount & "]", fntTitle, Brushes.Black, New Rectangle(e.Bounds.X, e.Bounds.Y + 3, e.Bounds.Width, e.Bounds.Height))
                    Else
                        brDocTitle = New Drawing2D.LinearGradientBrush(e.Bounds, titleColor_unselected, titleColor2_unselected, Drawing2D.LinearGradientMode.Vertical)
                        e.Graphics.FillRectangle(brDocTitle, e.Bounds)
                        e.Graphics.DrawString(" " & e.DisplayText & "          [Page Count: " & view.RowCount & "]", fntTitle, titleFont_Unselected, New Rectangle(e.Bounds.X, e.Bounds.Y + 3, e.Bounds.Width, e.Bounds.Height))
                    End If
                Else
                    brDocTitle = New Drawing2D.LinearGradientBrush(e.Bounds, Color.Orange, Color.NavajoWhite, Drawing2D.LinearGradientMode.Vertical)
                    e.Graphics.FillRectangle(brDocTitle, e.Bounds)
                    e.Graphics.DrawString(" " & e.DisplayText & "          [Page Count: " & view.RowCount & "]", fntTitle, Brushes.Black, New Rectangle(e.Bounds.X, e.Bounds.Y + 3, e.Bounds.Width, e.Bounds.Height))
                End If
            Else
                brDocTitle = New Drawing2D.LinearGradientBrush(e.Bounds, titleColor_unselected, titleColor2_unselected, Drawing2D.LinearGradientMode.Vertical)
                e.Graphics.FillRectangle(brDocTitle, e.Bounds)
                e.Graphics.DrawString(" " & e.DisplayText & "          [Page Count: " & view.RowCount & "]", fntTitle, titleFont_Unselected, New Rectangle(e.Bounds.X, e.Bounds.Y + 3, e.Bounds.Width, e.Bounds.Height))
            End If
            fntTitle.Dispose()
            ' Marking the event handled stops the grid from drawing its own text over the custom
            ' title bar.
            e.Handled = True
        End If
    End Sub


End Class
