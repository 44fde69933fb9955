' Shows scanned pages as cards in a master/detail grid: GridView1 rows are documents ordered by a
' double order field, and each document's detail LayoutView holds its pages ordered by a
' page-order field. The page operations move pages between documents. Each one copies the chosen
' child rows into a cloned, sorted scratch table, disposes their images and deletes them from the
' detail view, then re-adds them under the target document's key with new page orders. For
' dragging, the card under the mouse is painted into a bitmap once and cropped; other helpers make
' bitmaps translucent or build a cursor from one. Each operation calls SetScrollVisibility(False)
' first, re-expands the views with ViewExpandAll, and calls OptimizeMemory in Finally.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo
Imports DevExpress.XtraGrid.Views.Layout.Events
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports GalbeRio

Partial Public Class DVViewer
    Inherits UserControl

#Region " Variable Statement "


#End Region
#Region " Enumerations "
    ''' <summary>
    ''' The aliases share values with the base members, so a value check such as the PDFEditor test
    ''' in DVViewer_Resize also matches Reorder, and View equals SimpleScan (0).
    ''' </summary>
    Public Enum ControlMode
        SimpleScan = 0
        CaptureSuite = 1
        Assembly = 2
        PDFEditor = 3
        ' The names the ZenvaVan screens use: assembly, the PDF editor's page reorder, viewing.
        DocumentAssembly = Assembly
        Reorder = PDFEditor
        View = SimpleScan
    End Enum

    Public Enum ActionViewMode
        PageView = 0
        ThumbnailView = 1
    End Enum

    ''' <summary>
    ''' Cut and CutMode both hold 0, so the two names cannot be told apart at run time.
    ''' </summary>
    Public Enum CutCopyPasteOperationMode
        Cut = 0
        Copy = 1
        CutMode = Cut
    End Enum

#End Region
#Region " Delegates "
    ''' <summary>
    ''' Selection focus state
    ''' </summary>
    Public Class FocusArg
        Public FocusOn As SelectionOn
        Public PasteState As Boolean
    End Class
    Public Delegate Sub DragDropPerformedEventHandler(ByVal SourcePageID() As Integer, ByVal DestPageID As Integer)
    Public Delegate Sub CutOperationPerformedEventHandler(ByVal success As Boolean)
    Public Delegate Sub CopyOperationPerformedEventHandler(ByVal success As Boolean)
    Public Delegate Sub DataSourceChangedEventHandler(ByVal e As ActionViewMode)
#End Region
#Region " Drag and Drop Pages "
    ''' <summary>
    ''' Creates a transparent no resize mouse cursor
    ''' </summary>
    ''' <param name="bmp">Cursor image</param>
    ''' <returns>System.Windows.Forms.Cursor</returns>
    Private Function CreateCursorNoResize(ByVal bmp As Bitmap) As Cursor
        ' Builds a Win32 cursor from the bitmap; on any failure it logs, optionally shows the
        ' error, and then falls off the end, so the caller gets Nothing.
        Try
            Dim tmp As IconInfo = New IconInfo()
            ' The hotspot, the point of the cursor that counts as the click position, comes from
            ' _gHotSpotPt rather than the bitmap's corner.
            tmp.xHotspot = _gHotSpotPt.X
            tmp.yHotspot = _gHotSpotPt.Y
            ' fIcon set to False makes CreateIconIndirect create a cursor, which is the kind that
            ' uses the hotspot values set above.
            tmp.fIcon = False
            ' Each GetHbitmap call creates a separate GDI bitmap handle that the caller owns,
            ' which is why both handles are deleted below.
            tmp.hbmMask = bmp.GetHbitmap(Color.FromArgb(0, 0, 0, 0))
            tmp.hbmColor = bmp.GetHbitmap(Color.FromArgb(0, 0, 0, 0))

            ' The structure is copied to unmanaged memory because CreateIconIndirect, as declared
            ' for this class, takes a pointer.
            Dim pnt As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(tmp))
            Marshal.StructureToPtr(tmp, pnt, True)
            Dim ptrcursor As IntPtr = CreateIconIndirect(pnt)
            ' The buffer and both GDI bitmaps can be released immediately, because
            ' CreateIconIndirect copies the bitmaps into the new cursor.
            Marshal.FreeHGlobal(pnt)
            DeleteObject(tmp.hbmMask)
            DeleteObject(tmp.hbmColor)
            Return New Cursor(ptrcursor)
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MsgBox(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Getting drag cursor
    ''' </summary>
    Private Sub GetPicture()
        'Create it only once
        If blnCursorCreated Then Return
        ' Paints the card under the mouse-down hit into an offscreen bitmap and keeps a cropped
        ' copy in CurImage.
        Try
            Dim rowsint() As Integer = downHitView.GetSelectedRows()
            Dim info As LayoutViewInfo = TryCast(downHitView.GetViewInfo(), LayoutViewInfo)
            ' The canvas is twice the control's width and height, and the card's own bounds are
            ' used as coordinates into it.
            Dim rct As New Rectangle(0, 0, Width * 2, Height * 2)
            Dim cardi As LayoutViewCard = downhitInfo.HitCard
            Using b As Bitmap = New Bitmap(rct.Width, rct.Height, PixelFormat.Format32bppArgb)
                Using gra As Graphics = Graphics.FromImage(b)
                    Using bufferedGraphicsContext As XtraBufferedGraphics = XtraBufferedGraphicsManager.Current.Allocate(gra, rct)
                        bufferedGraphicsContext.Graphics.Clear(Color.White)
                        ' The layout's paint style supplies the painter for this card, so the drag
                        ' image looks like the card on screen.
                        Dim painter As ObjectPainter = CType(Me.LayoutView1, DevExpress.XtraLayout.ILayoutControl).PaintStyle.GetPainter(cardi)
                        ' The card's ViewInfo gets a cache bound to the offscreen graphics only
                        ' while it is drawn, then is reset to Nothing so later on-screen painting
                        ' does not reuse it.
                        cardi.ViewInfo.Cache = New GraphicsCache(New DXPaintEventArgs(bufferedGraphicsContext.Graphics, rct))
                        painter.DrawObject(cardi.ViewInfo)
                        cardi.ViewInfo.Cache = Nothing
                        ' Render copies the buffer onto gra and so into b; this must happen before
                        ' Copy reads b below.
                        bufferedGraphicsContext.Render()
                    End Using

                    ' Trims 4 px from the left, top and right and 26 px in total from the height.
                    ' For example, a card at (10,20) sized 120x160 gives the section
                    ' (14,24,112,134).
                    CurImage = Copy(b, New Rectangle(cardi.Bounds.X + 4, cardi.Bounds.Y + 4, cardi.Bounds.Width - 8, cardi.Bounds.Height - 26), IsMultiSelectedPage)
                    ' The flag is set only after a successful capture, so a failed attempt is
                    ' tried again on the next call.
                    blnCursorCreated = True
                    Return
                End Using
            End Using

        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MsgBox(ex.ToString)
            Return
        Finally
            ' Runs on every exit, including the early Return after a successful capture.
            OptimizeMemory()
        End Try

    End Sub

    Private Sub GridControl1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridControl1.MouseUp
        ' Forces a full repaint of the grid after every mouse release.
        GridControl1.Invalidate()
    End Sub

    ''' <summary>
    ''' Turns any change of the first visible card into a move of exactly one row of cards, and
    ''' reports the direction through ScrollThumbnails.
    ''' </summary>
    Private Sub LayoutView1_VisibleRecordIndexChanged(ByVal sender As Object, ByVal e As LayoutViewVisibleRecordIndexChangedEventArgs) Handles LayoutView1.VisibleRecordIndexChanged
        Dim rowCardCount As Short
        Dim info As LayoutViewInfo
        Dim firstRowY As Integer
        Dim view As LayoutView
        Try
            ' Scroll changes are ignored while a drag is in progress.
            If blnStartDrag Then Return
            If CALLindex Then
                ' The flag is cleared before VisibleRecordIndex is assigned, because that
                ' assignment can raise this event again. The nested call then skips the work, and
                ' the flag is restored afterwards.
                CALLindex = False
                view = CType(sender, LayoutView)
                info = TryCast(view.GetViewInfo(), LayoutViewInfo)
                If info.VisibleCards.Count > 0 Then
                    ' Cards that share the first card's Y lie in the same row, so the loop counts
                    ' the cards per row. For visible cards at Y 0, 0, 0, 150, rowCardCount is 3.
                    firstRowY = info.VisibleCards(0).Y
                End If
                For i As Integer = 0 To info.VisibleCards.Count - 1
                    If firstRowY <> info.VisibleCards(i).Y Then Exit For
                    rowCardCount += 1
                Next
                ' Moving forward from index 6 with 3 cards per row sets the index to 9. With no
                ' visible cards, rowCardCount stays 0 and the index returns to its previous value.
                If e.PrevVisibleRecordIndex < e.VisibleRecordIndex Then
                    view.VisibleRecordIndex = e.PrevVisibleRecordIndex + rowCardCount
                    RaiseEvent ScrollThumbnails(True)
                Else
                    view.VisibleRecordIndex = e.PrevVisibleRecordIndex - rowCardCount
                    RaiseEvent ScrollThumbnails(False)
                End If
                CALLindex = True
            End If
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region
#Region " Appearance Property"
    ''' <summary>
    ''' Returns a copy of the image whose alpha is scaled by Transparancy, or Nothing on failure.
    ''' </summary>
    Private Function ImageTransp(ByVal _gImage As Bitmap) As Bitmap
        Try
            Dim _newBitmap As New Bitmap(_gImage.Width, _gImage.Height)
            Dim _imageAttributes As New ImageAttributes()
            Dim _matrix As New ColorMatrix()
            ' Matrix33 scales the alpha channel, and VB's / always divides as floating point. A
            ' value of 255 leaves the image opaque, and 128 gives about half opacity.
            _matrix.Matrix33 = CSng(Transparancy / 255)
            _imageAttributes.SetColorMatrix(_matrix)

            Using g As Graphics = Graphics.FromImage(_newBitmap)
                Dim rect As New Rectangle(0, 0, _gImage.Width, _gImage.Height)
                g.DrawImage(_gImage, rect, 0, 0, _gImage.Width, _gImage.Height, GraphicsUnit.Pixel, _imageAttributes)
            End Using

            Return _newBitmap

        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Crops section out of srcBitmap, or makes a stacked copy when several pages are selected;
    ''' returns Nothing on failure.
    ''' </summary>
    Private Function Copy(ByVal srcBitmap As Bitmap, ByVal section As Rectangle, ByVal multiselect As Boolean) As Bitmap
        Try
            Dim bmp As Bitmap
            If multiselect Then
                ' Draws the section three times, shifted by 0, 5 and 10 px, on a canvas 10 px
                ' wider and taller. A 112x134 section gives a 122x144 bitmap.
                Const offset As Integer = 5
                bmp = New Bitmap(section.Width + (offset * 2), section.Height + (offset * 2))
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.DrawImage(srcBitmap, 0, 0, section, GraphicsUnit.Pixel)
                    g.DrawImage(srcBitmap, offset, offset, section, GraphicsUnit.Pixel)
                    g.DrawImage(srcBitmap, offset * 2, offset * 2, section, GraphicsUnit.Pixel)
                End Using
            Else
                bmp = New Bitmap(section.Width, section.Height)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.DrawImage(srcBitmap, 0, 0, section, GraphicsUnit.Pixel)
                End Using
            End If

            ' White becomes transparent, including the white background that GetPicture clears
            ' before drawing.
            bmp.MakeTransparent(Color.White)
            Return bmp

        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

#End Region
#Region " Page Operations"
    ''' <summary>
    ''' Moves every selected page, across all created detail views, into a new document with key pk
    ''' that is appended after the last document.
    ''' </summary>
    Public Sub MakeNewDocumentbySelectedPages(ByVal pk As Integer)
        Try
            ' Does nothing when no pages are selected.
            If GetSelectedPageCount = 0 Then Return
            SetScrollVisibility(False)
            Dim NewdocRow As DataRow = ds.Tables(MasterTableName).NewRow
            NewdocRow(MasterTablePKName) = pk
            ' The new document's order is the last master row's order plus 1, so with a last order
            ' of 4.5 it gets 5.5.
            NewdocRow(DocOrderFieldName) = Convert.ToDouble(GridView1.GetRowCellValue(GridView1.RowCount - 1, DocOrderFieldName)) + 1.0
            NewdocRow(DocFieldName) = "document" & NewdocRow(MasterTablePKName).ToString
            ds.Tables(MasterTableName).Rows.Add(NewdocRow)

            Dim SourceTable As DataTable = New DataTable
            ' Clone copies only the schema. The view sorted by page order then decides the new
            ' numbering, whatever order the rows were imported in.
            SourceTable = ds.Tables(ChildTableName).Clone
            SourceTable.DefaultView.Sort = PageOrderFieldName

            Dim view As LayoutView
            Dim indexArr() As Integer
            Dim l, k As Short
            ' Starting at RowCount - 2 skips the last master row; the new document was just given
            ' the highest order.
            For lngStart As Integer = GridView1.RowCount - 2 To 0 Step -1
                ' Documents whose detail view has not been created return Nothing and are skipped.
                view = TryCast(GridView1.GetDetailView(lngStart, 0), LayoutView)
                If view Is Nothing Then Continue For
                indexArr = CType(view, ColumnView).GetSelectedRows
                ' All selected rows are imported before any deletion, because deleting rows shifts
                ' the row handles.
                For k = 0 To CType(view, ColumnView).SelectedRowsCount - 1
                    SourceTable.ImportRow(CType(view, ColumnView).GetDataRow(indexArr(k)))
                Next
                ' Rows are deleted from the highest index down, so the handles still waiting in
                ' indexArr stay valid.
                For k = CType(view, ColumnView).SelectedRowsCount - 1 To 0 Step -1
                    Dim img As Bitmap = TryCast(CType(view, ColumnView).GetRowCellValue(indexArr(k), ImageFieldName), Bitmap)
                    If img IsNot Nothing Then img.Dispose()
                    CType(view, ColumnView).DeleteRow(indexArr(k))
                Next
            Next

            ' Pages are renumbered 1..n by their old page order only. A page with order 1 from one
            ' document therefore comes before a page with order 2 from another.
            For k = 0 To SourceTable.DefaultView.Count - 1
                Dim newRow As DataRow = ds.Tables(ChildTableName).NewRow
                newRow(MasterTablePKName) = pk
                ' The child key is kept, so each page keeps its identity in its new document.
                newRow(ChildTablePKName) = SourceTable.DefaultView(k).Row(ChildTablePKName)
                newRow(PageOrderFieldName) = k + 1 'give the page order starting with "1"
                newRow("FileName") = SourceTable.DefaultView(k).Row("FileName") 'filename
                newRow(ImageFieldName) = SourceTable.DefaultView(k).Row(ImageFieldName)
                ds.Tables(ChildTableName).Rows.Add(newRow)
            Next

            SourceTable.Dispose()
            ViewExpandAll()
            ClearGridSelection()
            ' Focuses and selects the last master row, where the new document is expected to be.
            GridView1.FocusedRowHandle = GridView1.RowCount - 1
            GridView1.SelectRow(GridView1.RowCount - 1)
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MsgBox(ex.ToString)
            Return
        Finally
            OptimizeMemory()
        End Try
    End Sub

    ''' <summary>
    ''' Insert a blank document preceding the selected page.
    ''' </summary>
    ''' <param name="newDocId">The new document id</param>
    Public Sub InsertBlankDocumentBeforeSelectedPage(ByVal newDocId As Integer)
        Try
            ' Works only when exactly one document row is selected.
            If GridView1.SelectedRowsCount <> 1 Then Return
            SetScrollVisibility(False)

            Dim highOrder As Double
            Dim lowOrder As Double

            ' On the first row, the lower bound is the first document's order minus 1. A first
            ' order of 1 places the blank document at 0.5.
            If GridView1.FocusedRowHandle = 0 Then
                highOrder = Convert.ToDouble(GridView1.GetRowCellValue(GridView1.FocusedRowHandle, DocOrderFieldName))
                lowOrder = highOrder - 1
            Else
                ' On the last row the previous row gives the lower bound, so the blank document
                ' goes before the last document, not after it.
                If GridView1.FocusedRowHandle + 1 = GridView1.RowCount Then
                    highOrder = Convert.ToDouble(GridView1.GetRowCellValue(GridView1.FocusedRowHandle, DocOrderFieldName))
                    lowOrder = Convert.ToDouble(GridView1.GetRowCellValue(GridView1.FocusedRowHandle - 1, DocOrderFieldName))
                Else
                    lowOrder = Convert.ToDouble(GridView1.GetRowCellValue(GridView1.FocusedRowHandle - 1, DocOrderFieldName))
                    highOrder = Convert.ToDouble(GridView1.GetRowCellValue(GridView1.FocusedRowHandle, DocOrderFieldName))
                End If
            End If

            ' The new order is the midpoint between the previous and focused documents. Orders 2
            ' and 3 give 2.5, and inserting again before the document at 2.5 gives 2.25.
            Dim midvalue As Double = (highOrder - lowOrder) / 2

            Dim NewdocRow As DataRow = ds.Tables(MasterTableName).NewRow
            NewdocRow(MasterTablePKName) = newDocId
            NewdocRow(DocOrderFieldName) = lowOrder + midvalue
            NewdocRow(DocFieldName) = "document" & NewdocRow(MasterTablePKName).ToString
            ds.Tables(MasterTableName).Rows.Add(NewdocRow)
            ' AcceptChanges marks the master table's pending changes, including the new row, as
            ' unchanged.
            ds.Tables(MasterTableName).AcceptChanges()
            ViewExpandAll()
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MsgBox(ex.ToString)
            Return
        Finally
            OptimizeMemory()
        End Try
    End Sub

    ''' <summary>
    ''' Moves the focused page and every page after it in the focused document into a new document
    ''' pk, named docname and appended last.
    ''' </summary>
    Public Sub SplitDocumentFromSelectedPage(ByVal pk As Integer, ByVal docname As String)
        Try
            Dim view As LayoutView = TryCast(GridView1.GetDetailView(GridView1.FocusedRowHandle, 0), LayoutView)
            If view Is Nothing Then Return
            If view.GetSelectedRows.Count = 0 Then Return
            ' Integer.MinValue is the grid's invalid row handle, meaning no page has focus.
            If view.FocusedRowHandle = Integer.MinValue Then Return

            Dim currentOrder As Short = GridView1.FocusedRowHandle
            SetScrollVisibility(False)
            Dim NewdocRow As DataRow = ds.Tables(MasterTableName).NewRow
            NewdocRow(MasterTablePKName) = pk
            ' The new document's order is one more than the last document's order, so it sorts
            ' after all others.
            NewdocRow(DocOrderFieldName) = Convert.ToDouble(GridView1.GetRowCellValue(GridView1.RowCount - 1, DocOrderFieldName)) + 1.0
            NewdocRow(DocFieldName) = docname
            ds.Tables(MasterTableName).Rows.Add(NewdocRow)

            Dim SourceTable As DataTable = New DataTable
            SourceTable = ds.Tables(ChildTableName).Clone
            SourceTable.DefaultView.Sort = PageOrderFieldName

            Dim TargetId As Integer = view.FocusedRowHandle
            Dim k As Short
            ' With 5 pages and the focused handle at 2, handles 2, 3 and 4 move and are renumbered
            ' 1 to 3.
            For k = view.FocusedRowHandle To view.RowCount - 1
                SourceTable.ImportRow(CType(view, ColumnView).GetDataRow(k))
            Next

            ' Deleting from the end backward keeps the lower handles valid until they are deleted.
            For k = view.RowCount - 1 To TargetId Step -1
                Dim img As Bitmap = TryCast(CType(view, ColumnView).GetRowCellValue(k, ImageFieldName), Bitmap)
                If img IsNot Nothing Then img.Dispose()
                CType(view, ColumnView).DeleteRow(k)
            Next

            For k = 0 To SourceTable.DefaultView.Count - 1
                Dim newRow As DataRow = ds.Tables(ChildTableName).NewRow
                newRow(MasterTablePKName) = pk
                newRow(ChildTablePKName) = SourceTable.DefaultView(k).Row(ChildTablePKName)
                newRow(PageOrderFieldName) = k + 1 'give the page order starting with "1"
                newRow("FileName") = SourceTable.DefaultView(k).Row("FileName") 'filename
                newRow(ImageFieldName) = SourceTable.DefaultView(k).Row(ImageFieldName)
                ds.Tables(ChildTableName).Rows.Add(newRow)
            Next

            SourceTable.Dispose()
            ' Unlike MakeNewDocumentbySelectedPages, this commits the child table's changes right
            ' away.
            ds.Tables(ChildTableName).AcceptChanges()

            ViewExpandAll()
            ClearGridSelection()
            GridView1.FocusedRowHandle = GridView1.RowCount - 1
            GridView1.SelectRow(GridView1.RowCount - 1)
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MsgBox(ex.ToString)
            Return
        Finally
            OptimizeMemory()
        End Try

    End Sub

    ''' <summary>
    ''' Moves all pages of the focused document to the end of the previous or the next document.
    ''' </summary>
    Public Sub MergeDocument(ByVal PrevNext As MergeTo)
        Try
            Dim k As Short
            Dim targetRow As Short
            Dim docid As Integer
            If PrevNext = MergeTo.MovePrevious Then
                ' The first document has nothing before it and the last has nothing after it, so
                ' those cases return without changes.
                If GridView1.FocusedRowHandle <= 0 Then Return
                'if the focused row is the lowest one and selected then do nothing
                docid = Convert.ToInt32(GridView1.GetRowCellValue(GridView1.FocusedRowHandle - 1, MasterTablePKName))
                targetRow = GridView1.FocusedRowHandle - 1
            ElseIf PrevNext = MergeTo.MoveNext Then
                If GridView1.FocusedRowHandle >= GridView1.RowCount - 1 Then Return
                docid = Convert.ToInt32(GridView1.GetRowCellValue(GridView1.FocusedRowHandle + 1, MasterTablePKName))
                targetRow = GridView1.FocusedRowHandle + 1
            End If

            Dim curdocid As Integer = Convert.ToInt32(GridView1.GetRowCellValue(GridView1.FocusedRowHandle, MasterTablePKName))
            Dim SourceTable As DataTable = New DataTable
            SourceTable = ds.Tables(ChildTableName).Clone
            SourceTable.DefaultView.Sort = PageOrderFieldName

            ' Every page of the focused document is copied, not just the selected ones.
            Dim DetailView As LayoutView = TryCast(GridView1.GetDetailView(GridView1.FocusedRowHandle, 0), LayoutView)
            If DetailView Is Nothing Then Return
            For k = 0 To DetailView.RowCount - 1
                SourceTable.ImportRow(CType(DetailView, ColumnView).GetDataRow(k))
            Next
            SetScrollVisibility(False)
            Dim Dv As LayoutView = CType(GridView1.GetDetailView(targetRow, 0), LayoutView)
            ' The moved pages continue numbering after the target's last page. If the target's
            ' last order is 4, three moved pages become 5, 6 and 7.
            Dim lastPgNo As Double = CDbl(CType(Dv, ColumnView).GetRowCellValue(Dv.RowCount - 1, PageOrderFieldName))
            ' Deletes from the end so that each remaining handle still points at the same row.
            For k = DetailView.RowCount - 1 To 0 Step -1
                Dim img As Bitmap = TryCast(CType(DetailView, ColumnView).GetRowCellValue(k, ImageFieldName), Bitmap)
                If img IsNot Nothing Then img.Dispose()
                CType(DetailView, ColumnView).DeleteRow(k)
            Next
            For k = 0 To SourceTable.DefaultView.Count - 1
                lastPgNo += 1
                Dim newRow As DataRow = ds.Tables(ChildTableName).NewRow
                newRow(MasterTablePKName) = docid
                newRow(ChildTablePKName) = SourceTable.DefaultView(k).Row(ChildTablePKName)
                newRow(PageOrderFieldName) = lastPgNo
                newRow("FileName") = SourceTable.DefaultView(k).Row("FileName") 'filename
                newRow(ImageFieldName) = SourceTable.DefaultView(k).Row(ImageFieldName)
                ds.Tables(ChildTableName).Rows.Add(newRow)
            Next

            SourceTable.Dispose()
            ViewExpandAll()
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MsgBox(ex.ToString)
            Return
        Finally
            OptimizeMemory()
        End Try
    End Sub
#End Region
#Region " DVViewer_Resize"
    ''' <summary>
    ''' Recomputes view heights on resize only in PDFEditor mode, which Reorder shares by value.
    ''' </summary>
    Private Sub DVViewer_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        If UserControlMode = ControlMode.PDFEditor Then SetAutoHeightAllView()
    End Sub
#End Region

End Class
