' Drives a master-detail grid in which a GridView lists documents and a LayoutView template shows
' each document's pages as image cards, bound to a master table and a child table of one DataSet.
' Databind must run first: it stores the DataSet, links the detail level through the DataSet's
' first relation, configures columns and scroll helpers, and focuses the first document. The
' navigation methods move focus and selection among documents or among the pages of the focused
' document's detail view. The delete methods dispose page bitmaps, remove rows from the child
' table (and, for documents, the master table) and commit with AcceptChanges. Every public method
' logs exceptions, shows them in a message box when show_error is set, and calls OptimizeMemory in
' Finally.
#Region " References "
Imports DevExpress.Data
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid
Imports DevExpress.XtraLayout
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Skins
Imports DevExpress.Utils

Imports System.Drawing
Imports DevExpress.XtraLayout.Utils
Imports GalbeRio
#End Region ' References End

Partial Public Class DVViewer
    Inherits System.Windows.Forms.UserControl

#Region " Property Declarations "

#End Region ' Property Declarations End

#Region " Methods "

#Region " MovePosition "
    ''' <summary>
    ''' Moves page focus inside the detail LayoutView of the focused document row, selecting only
    ''' the target card, then records that page's DataRow and its one-based position.
    ''' </summary>
    Public Sub MovePosition(ByVal mv As MoveTo)
        Try
            Dim lv As LayoutView = TryCast(Me.GridView1.GetDetailView(Me.GridView1.FocusedRowHandle, 0), LayoutView)
            If lv Is Nothing Then Exit Sub

            ' DontCallChange stays True while focus and selection change here; it is cleared right
            ' after the Select Case and again in Finally, so an exception cannot leave it set.
            DontCallChange = True
            lv.ClearSelection()

            Select Case mv
                Case MoveTo.MoveFirst
                    lv.FocusedRowHandle = 0
                    lv.SelectRow(0)

                Case MoveTo.MoveLast
                    lv.FocusedRowHandle = lv.RowCount - 1
                    lv.SelectRow(lv.RowCount - 1)

                Case MoveTo.MoveNext
                    ' Next is clamped at the last card: with RowCount 5, focus 4 stays 4, while
                    ' focus 2 becomes 3.
                    If lv.FocusedRowHandle = (lv.RowCount - 1) Then
                        lv.FocusedRowHandle = lv.RowCount - 1
                        lv.SelectRow(lv.RowCount - 1)
                    Else
                        lv.FocusedRowHandle = lv.FocusedRowHandle + 1
                        lv.SelectRow(lv.FocusedRowHandle)
                    End If

                Case MoveTo.MovePrevious
                    ' Previous is clamped at the first card, so focus 0 stays 0 and focus 3
                    ' becomes 2.
                    If lv.FocusedRowHandle = 0 Then
                        lv.FocusedRowHandle = 0
                        lv.SelectRow(0)
                    Else
                        lv.FocusedRowHandle = lv.FocusedRowHandle - 1
                        lv.SelectRow(lv.FocusedRowHandle)
                    End If


            End Select
            DontCallChange = False

            ' Read after the move, so these reflect the card actually focused; position is the
            ' handle plus one, so handle 3 gives page position 4.
            Me.GetFocusedPageInfo = lv.GetDataRow(lv.FocusedRowHandle)
            Me.CurrentPagePosition = CShort(lv.FocusedRowHandle + 1)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            DontCallChange = False
            OptimizeMemory()
        End Try

    End Sub
#End Region

#Region " MoveDocumentPosition "
    ''' <summary>
    ''' Same first/last/next/previous logic as MovePosition, but applied to the master document
    ''' rows; it also clears the page selection of the current document's detail. It does not touch
    ''' DontCallChange, GetFocusedPageInfo or CurrentPagePosition.
    ''' </summary>
    Public Sub MoveDocumentPosition(ByVal mv As MoveTo)
        Try
            Dim lv As LayoutView = TryCast(Me.GridView1.GetDetailView(Me.GridView1.FocusedRowHandle, 0), LayoutView)
            If lv Is Nothing Then Exit Sub

            lv.ClearSelection()
            Me.GridView1.ClearSelection()
            Select Case mv
                Case MoveTo.MoveFirst
                    GridView1.FocusedRowHandle = 0
                    GridView1.SelectRow(0)
                Case MoveTo.MoveLast
                    GridView1.FocusedRowHandle = GridView1.RowCount - 1
                    GridView1.SelectRow(GridView1.RowCount - 1)
                Case MoveTo.MoveNext
                    ' At the last document, Next keeps focus there instead of stepping past
                    ' RowCount - 1.
                    If GridView1.FocusedRowHandle = GridView1.RowCount - 1 Then
                        GridView1.FocusedRowHandle = GridView1.RowCount - 1
                        GridView1.SelectRow(Me.GridView1.RowCount - 1)
                    Else
                        GridView1.FocusedRowHandle = GridView1.FocusedRowHandle + 1
                        GridView1.SelectRow(Me.GridView1.FocusedRowHandle)
                    End If

                Case MoveTo.MovePrevious
                    If GridView1.FocusedRowHandle = 0 Then
                        GridView1.FocusedRowHandle = 0
                        GridView1.SelectRow(0)
                    Else
                        GridView1.FocusedRowHandle = GridView1.FocusedRowHandle - 1
                        GridView1.SelectRow(Me.GridView1.FocusedRowHandle)
                    End If
            End Select

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            OptimizeMemory()
        End Try
    End Sub
#End Region

#Region " SetSkinColors "
    ''' <summary>
    ''' Copies colours from the given skin into the unselected-title fields: the gradient pair comes
    ''' from the group panel's left element and the text colour from the form element.
    ''' </summary>
    Public Sub SetSkinColors(ByVal currentSkin As Skin)
        Try
            Dim element As SkinElement
            Dim strKey As String = CommonSkins.SkinGroupPanelLeft
            element = currentSkin(strKey)
            Me.titleColor_unselected = element.Color.GetBackColor
            Me.titleColor2_unselected = element.Color.GetBackColor2
            strKey = CommonSkins.SkinForm
            element = currentSkin(strKey)
            Me.titleFont_Unselected.Color = element.Color.GetForeColor

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            OptimizeMemory()
        End Try
    End Sub
#End Region

#Region " Databind "
    ''' <summary>
    ''' Binds the DataSet to the grid and configures both levels; the DataSet must contain
    ''' MasterTableName and ChildTableName tables with the named columns and at least one relation.
    ''' </summary>
    Public Sub Databind(ByRef ds As DataSet, Optional ByVal blnSetRelation As Boolean = False)
        Try
            Me.ds = ds
            ' With False, the caller must already have added the relation, since the level node
            ' reads ds.Relations(0) below.
            If blnSetRelation = True Then
                SetRelationShip()
                CreateCutCopyTable()
            End If
            Me.GridControl1.DataSource = ds.Tables(Me.MasterTableName)
            Me.GridView1.PopulateColumns(ds.Tables(Me.MasterTableName))
            ' Re-points the GridView1 field at the control's main view so later calls work on the
            ' view that actually displays the data.
            Me.GridView1 = CType(Me.GridControl1.MainView, GridView)
            Me.GridLevelNode1.LevelTemplate = Me.LayoutView1

            ' The detail level uses the DataSet's first relation, so each document row expands
            ' into a LayoutView built from LayoutView1 as the template.
            Me.GridLevelNode1.RelationName = ds.Relations(0).RelationName
            CType(Me.GridControl1.LevelTree, GridLevelNode).Nodes.AddRange(New GridLevelNode() {Me.GridLevelNode1})

            ' A VisibleIndex of -1 hides the key and order columns while keeping them in the view
            ' for lookups and sorting.
            Me.GridView1.Columns(MasterTablePKName).VisibleIndex = -1
            Me.GridView1.Columns(DocOrderFieldName).VisibleIndex = -1

            Me.GridView1.Columns(DocFieldName).Caption = "Document Name"

            ' Documents are shown in ascending DocOrderFieldName order, sorted by the raw value
            ' rather than display text.
            Me.GridView1.Columns(DocOrderFieldName).SortOrder = ColumnSortOrder.Ascending
            Me.GridView1.Columns(DocOrderFieldName).SortMode = DevExpress.XtraGrid.ColumnSortMode.Value

            Me.pic.BorderStyle = BorderStyles.UltraFlat
            Me.pic.SizeMode = PictureSizeMode.Stretch
            Me.LayoutView1.PopulateColumns(ds.Tables(Me.ChildTableName))
            Me.LayoutView1.Columns(ImageFieldName).ColumnEdit = pic
            Me.LayoutView1.Columns(ImageFieldName).OptionsColumn.AllowFocus = False
            ' Custom size constraints plus zero text distance, padding and spacing let the image
            ' editor fill the whole card field without a caption.
            CType(Me.LayoutView1.Columns(ImageFieldName).LayoutViewField, LayoutControlItem).SizeConstraintsType = SizeConstraintsType.Custom
            With Me.LayoutView1.Columns(ImageFieldName).LayoutViewField
                .TextVisible = False
                .TextToControlDistance = 0
                .Padding = New DevExpress.XtraLayout.Utils.Padding(CInt(0))
                .Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
            End With
            ' Pages inside each card view are ordered by PageOrderFieldName, ascending by value.
            Me.LayoutView1.Columns(PageOrderFieldName).SortOrder = ColumnSortOrder.Ascending
            Me.LayoutView1.Columns(PageOrderFieldName).SortMode = ColumnSortMode.Value

            ' The card caption shows only the value of the {0} placeholder.
            Me.LayoutView1.CardCaptionFormat = "{0}"

            Me.LayoutView1.Columns(ImageFieldName).OptionsFilter.AllowAutoFilter = False
            Me.LayoutView1.Columns(ImageFieldName).OptionsFilter.AllowFilter = False
            Me.LayoutView1.Columns(PageOrderFieldName).Visible = False
            Me.LayoutView1.Columns(ChildTablePKName).Visible = False
            Me.LayoutView1.Columns(MasterTablePKName).Visible = False
            Me.LayoutView1.Columns("FileName").Visible = False


            ' Details are expanded before the scroll helpers are built and before the first detail
            ' view is read, because GetDetailView is used here to obtain each document's
            ' LayoutView.
            Me.ViewExpandAll()


            Me.autoScrollHelper_ = New AutoScrollHelper(Me.GridView1)


            ' The page scroll helper is attached only to the first document's detail view, and
            ' only when there is at least one document.
            If Me.GridView1.RowCount > 0 Then

                Dim lvTemp As LayoutView = TryCast(Me.GridView1.GetDetailView(0, 0), LayoutView)
                If Not lvTemp Is Nothing Then
                    Me.lvautoScrollHelper_ = New LVAutoScrollHelper(lvTemp)
                End If

            End If

            ' Focuses and selects the first document so that later page navigation has a detail
            ' view to work on.
            If Me.GridView1.RowCount > 0 Then
                Me.GridView1.SelectRow(0)
                Me.GridView1.FocusedRowHandle = 0
            End If

            SetSkinColors(CommonSkins.GetSkin(Me.GridControl1.LookAndFeel))

            Me.LayoutView1.OptionsSelection.MultiSelect = True

            SetAutoHeightAllView()

            ' Drag-and-drop tracking starts at the focused document, with -1 as the
            ' previous-target value.
            DropTargetMasterRowIndex = Me.GridView1.FocusedRowHandle
            DropTargetPrevMasterRowIndex = -1
            blnCursorCreated = False
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            OptimizeMemory()
        End Try

    End Sub
#End Region

#Region " SetPageFocus "
    ''' <summary>
    ''' Finds the page PageId inside document DocId, focuses and selects it and its document row,
    ''' and scrolls that document to the top of the grid.
    ''' </summary>
    Public Sub SetPageFocus(ByVal DocId As Integer, ByVal PageId As Integer)
        Try
            Dim blnFound As Boolean = False
            Dim pageRowHandle As Integer
            ' The loop runs over every document, even after a match, so page selections are
            ' cleared in all detail views and only the found page stays selected.
            For i As Integer = 0 To Me.GridView1.RowCount - 1

                Dim detailLayout As LayoutView = TryCast(Me.GridView1.GetDetailView(i, 0), LayoutView)
                ' Documents whose GetDetailView returns no LayoutView are skipped, so they can
                ' neither be matched nor cleared.
                If detailLayout Is Nothing Then Continue For
                detailLayout.ClearSelection()
                If Not blnFound Then
                    If DocId = Convert.ToInt32(Me.GridView1.GetRowCellValue(i, MasterTablePKName)) Then
                        ' Searches the child key column from card 0; LocateByValue returns
                        ' GridControl.InvalidRowHandle (Int32.MinValue) when PageId is absent, in
                        ' which case nothing is focused and later documents are still checked.
                        pageRowHandle = detailLayout.LocateByValue(0, detailLayout.Columns(ChildTablePKName), PageId)
                        If pageRowHandle <> Int32.MinValue Then
                            Me.GridView1.ClearSelection()
                            detailLayout.FocusedRowHandle = pageRowHandle
                            detailLayout.SelectRow(pageRowHandle)
                            Me.GridView1.FocusedRowHandle = i
                            Me.GridView1.SelectRow(i)
                            blnFound = True
                            ' Puts the matched document row at the top of the visible area.
                            Me.GridView1.TopRowIndex = i
                        End If
                    End If
                End If

            Next
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            OptimizeMemory()
        End Try
    End Sub
#End Region

#Region " ClearSelection "
    ''' <summary>
    ''' Clears page selections in every detail view and repaints them; it then focuses, selects and
    ''' scrolls to the last document, so one master row stays selected afterwards.
    ''' </summary>
    Public Sub ClearSelection()
        Try

            For i As Integer = 0 To Me.GridView1.RowCount - 1

                Dim detailLayout As LayoutView = TryCast(Me.GridView1.GetDetailView(i, 0), LayoutView)
                If detailLayout Is Nothing Then Continue For
                detailLayout.ClearSelection()
                detailLayout.Invalidate()
            Next
            If Me.GridView1.RowCount > 0 Then
                Me.GridView1.FocusedRowHandle = Me.GridView1.RowCount - 1
                Me.GridView1.SelectRow(Me.GridView1.RowCount - 1)
                Me.GridView1.TopRowIndex = Me.GridView1.RowCount - 1
                Me.GridView1.Invalidate()
            End If
            Me.GridControl1.Invalidate()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            OptimizeMemory()
        End Try
    End Sub
#End Region

#Region " DeletePagesTillEnd "
    ''' <summary>
    ''' Deletes the focused page and every page after it in the focused document's detail view.
    ''' </summary>
    Public Sub DeletePagesTillEnd()
        Try
            SetScrollVisibility(False)
            Dim lv As LayoutView = TryCast(Me.GridView1.GetDetailView(Me.GridView1.FocusedRowHandle, 0), LayoutView)
            If lv Is Nothing Then Exit Sub

            Dim pageRowIndex As Integer = lv.FocusedRowHandle
            Dim pic As System.Drawing.Bitmap
            ' Walks from the last card down to the focused one so removing a row never shifts
            ' handles still to be visited: with 6 cards and focus 2, rows 5, 4, 3 and 2 go and
            ' rows 0 and 1 remain.
            For i As Integer = lv.RowCount - 1 To pageRowIndex Step -1
                pic = TryCast(lv.GetRowCellValue(i, ImageFieldName), System.Drawing.Bitmap)
                If Not pic Is Nothing Then
                    pic.Dispose()
                End If
                lv.DeleteRow(i)
            Next
            ' AcceptChanges commits the deletions so the rows leave the child table rather than
            ' staying in the Deleted state.
            ds.Tables(Me.ChildTableName).AcceptChanges()
            If lv.RowCount = 0 Then

            End If
            ' The focused page is gone, so the page info is reset to Nothing and the position to
            ' -1.
            GetFocusedPageInfo = Nothing
            CurrentPagePosition = -1

            SetAutoHeightAllView()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            OptimizeMemory()
        End Try
    End Sub
#End Region

#Region " DeleteSelectedPages "
    ''' <summary>
    ''' Deletes the selected cards of every document's detail view, going through the documents from
    ''' last to first.
    ''' </summary>
    Public Sub DeleteSelectedPages()
        Try
            SetScrollVisibility(False)

            For i As Integer = Me.GridView1.RowCount - 1 To 0 Step -1
                Dim lv As LayoutView = TryCast(Me.GridView1.GetDetailView(i, 0), LayoutView)
                If lv Is Nothing Then Continue For

                ' Handles are sorted ascending and then deleted from the highest down, so earlier
                ' handles stay valid: a selection {4, 1, 3} is removed as 4, 3, then 1.
                Dim deletedRows As Integer() = lv.GetSelectedRows()
                Array.Sort(deletedRows)
                Dim pic As System.Drawing.Bitmap
                For j As Integer = lv.SelectedRowsCount - 1 To 0 Step -1
                    ' The bitmap is read before its row is deleted and disposed afterwards.
                    pic = TryCast(lv.GetRowCellValue(deletedRows(j), ImageFieldName), System.Drawing.Bitmap)
                    lv.DeleteRow(deletedRows(j))
                    If Not pic Is Nothing Then
                        pic.Dispose()
                    End If
                Next
                If lv.RowCount = 0 Then

                End If
                ' Raised once per document that has a detail view, with that view's handles, which
                ' may be an empty array.
                RaiseEvent SelectedPagesDeleted(deletedRows)
            Next
            GetFocusedPageInfo = Nothing
            CurrentPagePosition = -1
            ds.Tables(Me.ChildTableName).AcceptChanges()


            SetAutoHeightAllView()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            OptimizeMemory()
        End Try
    End Sub
#End Region

#Region " DeletePages "
    ''' <summary>
    ''' Deletes pages by child-table primary key value; Rows.Find needs a primary key on that table,
    ''' and keys that match no row are ignored.
    ''' </summary>
    Public Sub DeletePages(ByVal pages As ArrayList)
        Try
            SetScrollVisibility(False)
            Dim pageRow As DataRow
            For i As Integer = 0 To pages.Count - 1
                pageRow = ds.Tables(Me.ChildTableName).Rows.Find(pages(i))
                If Not pageRow Is Nothing Then
                    Dim pic As System.Drawing.Bitmap = TryCast(pageRow.Item(ImageFieldName), System.Drawing.Bitmap)
                    If Not pic Is Nothing Then
                        pic.Dispose()
                    End If
                    ' Rows.Remove takes the row out of the table at once; the AcceptChanges below
                    ' then commits the table.
                    ds.Tables(Me.ChildTableName).Rows.Remove(pageRow)
                End If
            Next
            GetFocusedPageInfo = Nothing
            CurrentPagePosition = -1
            ds.Tables(Me.ChildTableName).AcceptChanges()


            SetAutoHeightAllView()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            OptimizeMemory()
        End Try
    End Sub
#End Region

#Region " DeleteDocument "


    ''' <summary>
    ''' For each document id, deletes all its page rows, disposing their bitmaps, and then its
    ''' master row; afterwards it refocuses the first document.
    ''' </summary>
    Public Sub DeleteDocument(ByVal DocIdList As ArrayList)
        Dim blnDeleted As Boolean = False
        Try
            For i As Integer = DocIdList.Count - 1 To 0 Step -1
                For j As Integer = ds.Tables(Me.ChildTableName).Rows.Count - 1 To 0 Step -1
                    If ds.Tables(Me.ChildTableName).Rows(j).Item(MasterTablePKName) = DocIdList.Item(i) Then
                        Dim pic As System.Drawing.Bitmap
                        pic = TryCast(ds.Tables(Me.ChildTableName).Rows(j).Item(ImageFieldName), System.Drawing.Bitmap)
                        If Not pic Is Nothing Then
                            pic.Dispose()
                        End If
                        ' Each Delete is followed by AcceptChanges, which removes the row at once,
                        ' so the backward index j still points at unvisited rows.
                        ds.Tables(Me.ChildTableName).Rows(j).Delete()
                        ds.Tables(Me.ChildTableName).AcceptChanges()
                        blnDeleted = True
                        ' The scan runs on backwards, so every page row of the document id is
                        ' removed.
                    End If
                Next
                ' Only the first matching master row found from the end is deleted, because Exit
                ' For stops the scan.
                For j As Integer = ds.Tables(MasterTableName).Rows.Count - 1 To 0 Step -1
                    If ds.Tables(MasterTableName).Rows(j).Item(MasterTablePKName) = DocIdList.Item(i) Then
                        ds.Tables(MasterTableName).Rows(j).Delete()
                        ds.Tables(MasterTableName).AcceptChanges()
                        blnDeleted = True
                        Exit For
                    End If
                Next
            Next
            If Me.GridView1.RowCount > 0 Then
                Me.GridView1.FocusedRowHandle = 0
                ' The handler is called directly so its work runs even if row 0 was already
                ' focused and setting FocusedRowHandle raised no change.
                GridView1_FocusedRowChanged(Me.GridView1, New FocusedRowChangedEventArgs(1, 0))
            End If
            ' DataSourceChanged is raised only when at least one page or document row was deleted.
            If blnDeleted Then
                RaiseEvent DataSourceChanged(ActionViewMode.ThumbnailView)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            OptimizeMemory()
        End Try

    End Sub


    ''' <summary>
    ''' Wraps a single document id in a list and passes it to the list overload.
    ''' </summary>
    Public Sub DeleteDocument(ByVal DocId As Integer)
        Dim lst As New ArrayList
        Try
            lst.Add(DocId)
            DeleteDocument(lst)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            lst = Nothing
            OptimizeMemory()
        End Try

    End Sub
#End Region

#End Region ' Methods End

#Region " Events "

#End Region ' Events End

End Class
