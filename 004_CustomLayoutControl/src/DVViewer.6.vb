' Handles deletion, bitmap release and cut/copy/paste of documents (master rows) and their pages
' (child rows) in the dataset `ds` shown by GridView1 and its LayoutView detail views.
' `dtCopyPaste` acts as the clipboard: PerformCutCopyOperation fills it with keys, and its
' TableName ("PCut", "PCopy", "DCut" or "DCopy") records whether pages or documents were taken and
' whether by cut or copy. PerformPasteOperation reads both the keys and that name, and
' RollbackCutOperation empties a pending cut. A cut removes nothing until the paste, which moves
' the rows then. Pasted items get fractional order values spaced evenly between two neighbouring
' order values, so no existing row has to be renumbered.
Imports System.Data.SqlClient
Imports bellero.resources
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Layout
Imports DVPixelManipulation
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Data
Imports System.Drawing
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports System.Resources
Imports DevExpress.Data
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports System.Linq
Imports DevExpress.XtraTab

Imports <xmlns:dx="http://schemas.devexpress.com/XtraGrid/Serialization">

Imports DevExpress.XtraGrid.Views.Base
Imports GalbeRio
Imports System.Drawing.Imaging.PixelFormat
Imports bellero.resources.SecureStorageService

Partial Public Class DVViewer
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Deletes the selected documents. A document whose detail view has no rows goes through
    ''' DeleteEmptyDocument. A document with pages is removed, pages first and then its master row,
    ''' only when none of its pages is selected. So a selection that reaches into the pages leaves
    ''' that document in place.
    ''' </summary>
    Public Sub DeleteSelectedDocuments()
        Dim blnRefresh As Boolean = False
        Dim i As Short
        Dim intDetailGridIndex As Integer
        Dim int As Integer = 0
        Dim arr_selected_rows() As Integer = GridView1.GetSelectedRows()
        Try
            arr_selected_rows = GridView1.GetSelectedRows()
            ' Runs from the last selected handle to the first, so `int` ends on the smallest
            ' selected handle, which receives focus afterwards.
            For intIndex As Integer = arr_selected_rows.Count - 1 To 0 Step -1
                If GridView1.IsRowSelected(arr_selected_rows(intIndex)) Then
                    int = arr_selected_rows(intIndex)
                    Dim dgv As DevExpress.XtraGrid.Views.Layout.LayoutView = TryCast(GridView1.GetDetailView(arr_selected_rows(intIndex), 0), DevExpress.XtraGrid.Views.Layout.LayoutView)
                    If Not dgv Is Nothing Then
                        If dgv.RowCount = 0 Then
                            DeleteEmptyDocument(Convert.ToInt32(GridView1.GetRowCellValue(arr_selected_rows(intIndex), MasterTablePKName)))
                        Else
                            If dgv.GetSelectedRows.Count = 0 Then
                                intDetailGridIndex = Convert.ToInt32(GridView1.GetRowCellValue(arr_selected_rows(intIndex), MasterTablePKName))
                                ' Scans from the end because Delete followed by AcceptChanges
                                ' drops the row from the collection at once, which shifts the
                                ' indexes of the rows after it.
                                i = ds.Tables(ChildTableName).Rows.Count - 1
                                Do While i >= 0
                                    ' Every child row carrying this document's key is removed, in
                                    ' whatever order they sit in the table.
                                    If ds.Tables(ChildTableName).Rows(i).Item(MasterTablePKName) = intDetailGridIndex Then
                                        Dim bmp As Bitmap
                                        bmp = TryCast(ds.Tables(ChildTableName).Rows(i).Item(ImageFieldName), Bitmap)
                                        If Not bmp Is Nothing Then
                                            ' The page image is disposed before its row is
                                            ' deleted.
                                            bmp.Dispose()
                                        End If
                                        ds.Tables(ChildTableName).Rows(i).Delete()
                                        ds.Tables(ChildTableName).AcceptChanges()
                                        blnRefresh = True
                                    End If
                                    i -= 1
                                Loop
                                i = ds.Tables(MasterTableName).Rows.Count - 1
                                Do While i >= 0
                                    If ds.Tables(MasterTableName).Rows(i).Item(MasterTablePKName) = intDetailGridIndex Then
                                        ds.Tables(MasterTableName).Rows(i).Delete()
                                        ds.Tables(MasterTableName).AcceptChanges()
                                        blnRefresh = True
                                        ' Only one master row matches a key, so the scan stops at
                                        ' the first hit.
                                        Exit Do
                                    End If
                                    i -= 1
                                Loop

                            End If
                        End If
                    End If
                End If

            Next intIndex
            ' Calls the focus handler directly with a previous handle of int+1, so its work runs
            ' whether or not setting FocusedRowHandle raised the event.
            GridView1.FocusedRowHandle = int
            GridView1_FocusedRowChanged(GridView1, New FocusedRowChangedEventArgs(int + 1, int))
            ' Only the inline deletions set the flag; documents handled by DeleteEmptyDocument do
            ' not trigger DataSourceChanged here.
            If blnRefresh Then RaiseEvent DataSourceChanged(DVViewer.ActionViewMode.ThumbnailView)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            Call OptimizeMemory()
        End Try
    End Sub
    ''' <summary>
    ''' Disposes every Bitmap held in the child table's image column. The rows themselves stay, so
    ''' the image values still refer to the disposed objects afterwards.
    ''' </summary>
    Public Sub ReleaseBitmapResources()
        Try
            For i As Integer = ds.Tables(ChildTableName).Rows.Count - 1 To 0 Step -1
                Dim bmp As Bitmap
                bmp = TryCast(ds.Tables(ChildTableName).Rows(i).Item(ImageFieldName), Bitmap)
                If Not bmp Is Nothing Then
                    bmp.Dispose()
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            Call OptimizeMemory()
        End Try
    End Sub
    ''' <summary>
    ''' Discards a pending cut by emptying the clipboard and repainting the grid. A pending copy
    ''' ("PCopy"/"DCopy") is kept and can still be pasted.
    ''' </summary>
    Public Sub RollbackCutOperation()
        If Not dtCopyPaste Is Nothing Then
            If dtCopyPaste.Rows.Count > 0 Then
                If dtCopyPaste.TableName = "PCut" Or dtCopyPaste.TableName = "DCut" Then
                    dtCopyPaste.Clear()
                    GridControl1.Invalidate()
                End If

            End If

        End If

        Exit Sub
    End Sub
    ''' <summary>
    ''' Fills the clipboard with the keys of the selected pages or documents, depending on
    ''' GetSelectionOn, and reports the outcome through CutOperationPerformed or
    ''' CopyOperationPerformed. It returns False, and raises the event with False, when the
    ''' selection mode is neither Page nor Document.
    ''' </summary>
    Public Function PerformCutCopyOperation(ByVal opmode As DVViewer.CutCopyPasteOperationMode) As Boolean

        ' Performs the action of Cut and Copy respectively.
        Dim newCopyRow As DataRow
        Dim currentRow As DataRow
        Dim currentLayoutView As LayoutView
        Dim CurrentSelectedRows() As Integer
        Try

            If GetSelectionOn = DVViewer.SelectionOn.Page Then
                dtCopyPaste.Clear()
                ' The table name is the only record of the mode. PerformPasteOperation and
                ' RollbackCutOperation branch on these four exact strings.
                dtCopyPaste.TableName = IIf(opmode = DVViewer.CutCopyPasteOperationMode.Cut, "PCut", "PCopy")
                ' Master rows are visited from last to first. Within one document, pages are added
                ' in the order of that detail view's selection.
                For index As Integer = GridView1.RowCount - 1 To 0 Step -1

                    If GridView1.IsRowSelected(index) Then ' check if the master record row is selected
                        currentLayoutView = TryCast(GridView1.GetDetailView(index, 0), DevExpress.XtraGrid.Views.Layout.LayoutView)
                        ' A master row whose detail view is not a LayoutView, or is not available,
                        ' contributes nothing.
                        If currentLayoutView Is Nothing Then Continue For
                        CurrentSelectedRows = currentLayoutView.GetSelectedRows()
                        For tmpIndex As Integer = 0 To currentLayoutView.SelectedRowsCount - 1
                            currentRow = currentLayoutView.GetDataRow(CurrentSelectedRows(tmpIndex))
                            newCopyRow = dtCopyPaste.NewRow
                            ' Only the child key is stored, in the DocPageId column. The paste
                            ' looks the row up again in `ds`.
                            newCopyRow("DocPageId") = currentRow(ChildTablePKName)
                            dtCopyPaste.Rows.Add(newCopyRow)

                        Next
                    End If

                Next index
                If opmode = DVViewer.CutCopyPasteOperationMode.Cut Then
                    RaiseEvent CutOperationPerformed(True)
                Else
                    RaiseEvent CopyOperationPerformed(True)
                End If


                Me.GridControl1.Invalidate()
                CallFocuseChangeEvent()
                Return True
            ElseIf GetSelectionOn = DVViewer.SelectionOn.Document Then
                dtCopyPaste.Clear()
                ' In document mode the same DocPageId column holds master keys instead of page
                ' keys.
                dtCopyPaste.TableName = IIf(opmode = DVViewer.CutCopyPasteOperationMode.Cut, "DCut", "DCopy")
                For index As Integer = GridView1.RowCount - 1 To 0 Step -1
                    If GridView1.IsRowSelected(index) Then
                        currentRow = Me.GridView1.GetDataRow(index)
                        newCopyRow = dtCopyPaste.NewRow
                        newCopyRow("DocPageId") = currentRow(MasterTablePKName)
                        dtCopyPaste.Rows.Add(newCopyRow)
                    End If
                Next index
                If opmode = DVViewer.CutCopyPasteOperationMode.Cut Then
                    RaiseEvent CutOperationPerformed(True)
                Else
                    RaiseEvent CopyOperationPerformed(True)
                End If

                Me.GridControl1.Invalidate()
                CallFocuseChangeEvent()
                Return True
            Else
                ' Any other selection mode copies nothing; the clipboard keeps its previous
                ' contents.
                If opmode = DVViewer.CutCopyPasteOperationMode.Cut Then
                    RaiseEvent CutOperationPerformed(False)
                Else
                    RaiseEvent CopyOperationPerformed(False)
                End If
                Return False

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Return False
        Finally
            Call OptimizeMemory()
        End Try


    End Function
    ''' <summary>
    ''' Inserts the clipboard contents at the current position. Pages go into the focused document;
    ''' documents go before, after or into the focused one, as chosen in frmPasteSelection. newDocID
    ''' is the last document key in use: each new document takes the next value, and the final value
    ''' is passed to PasteOperationPerformed.
    ''' </summary>
    Public Sub PerformPasteOperation(ByVal newDocID As Integer)
        Dim pageOrder, startPaste, blankPages As Double
        Dim tmpDt As DataTable

        Dim blnRefresh As Boolean = False
        Try

            Dim filterresult As EnumerableRowCollection(Of DataRow)
            Dim dr As DataRow
            Dim strPath As String
            Dim strnewName As String
            Dim rowTemp As DataRow
            Dim maxDocId As Integer
            Dim layout_view_source As DevExpress.XtraGrid.Views.Layout.LayoutView
            Dim selected_rows() As Integer
            If dtCopyPaste.TableName = "PCut" Or dtCopyPaste.TableName = "PCopy" Then

                If GetSelectionOn = DVViewer.SelectionOn.Page Then
                    ' Page paste in page mode needs exactly one selected page in the focused
                    ' document, because the pasted pages are placed just before it.
                    layout_view_source = TryCast(GridView1.GetDetailView(GridView1.FocusedRowHandle, 0), DevExpress.XtraGrid.Views.Layout.LayoutView)
                    If Not layout_view_source Is Nothing Then
                        If layout_view_source.SelectedRowsCount = 1 Then
                            selected_rows = layout_view_source.GetSelectedRows
                            ' Here maxDocId holds the row handle of the selected page, not a
                            ' document key.
                            maxDocId = selected_rows(0)
                            pageOrder = Convert.ToDouble(layout_view_source.GetRowCellValue(maxDocId, PageOrderFieldName))
                            ' Pages go in front of the single selected page. At row handle 0
                            ' the lower bound is one below the selected page's order; otherwise it
                            ' is the order of the page before it.
                            If maxDocId = 0 Then
                                startPaste = pageOrder - 1
                            Else
                                startPaste = layout_view_source.GetRowCellValue(maxDocId - 1, PageOrderFieldName)
                            End If
                        End If
                    End If
                ElseIf GetSelectionOn = DVViewer.SelectionOn.Document Then
                    layout_view_source = TryCast(GridView1.GetDetailView(GridView1.FocusedRowHandle, 0), DevExpress.XtraGrid.Views.Layout.LayoutView)
                    If Not layout_view_source Is Nothing Then
                        ' In document mode the pages are appended after the last page of the
                        ' focused document, with the upper bound one order unit above it.
                        startPaste = Convert.ToDouble(layout_view_source.GetRowCellValue(layout_view_source.RowCount - 1, PageOrderFieldName))
                        pageOrder = startPaste + 1
                    End If
                End If

                ' Divides the gap into count+1 steps so every pasted page lands strictly inside
                ' it. For example, bounds 2 and 3 with three pages give a step of 0.25 and orders
                ' 2.25, 2.5 and 2.75.
                blankPages = (pageOrder - startPaste) / (dtCopyPaste.Rows.Count + 1)
                tmpDt = New DataTable
                tmpDt = ds.Tables(ChildTableName).Clone
                ' Sorting the staging copy by page order keeps the pasted pages in their original
                ' relative order, whatever order the clipboard listed them in.
                tmpDt.DefaultView.Sort = PageOrderFieldName
                SetScrollVisibility(False)
                For index As Integer = 0 To dtCopyPaste.Rows.Count - 1
                    ' Rows.Find looks up by the child table's primary key, so that table must have
                    ' one set. Keys no longer present are skipped.
                    rowTemp = ds.Tables(ChildTableName).Rows.Find(dtCopyPaste.Rows.Item(index)("DocPageId"))
                    If Not rowTemp Is Nothing Then
                        tmpDt.ImportRow(rowTemp)
                        ' For a cut the original row leaves the child table here and is re-added
                        ' below with the same key and file, so the page moves rather than
                        ' duplicates.
                        If dtCopyPaste.TableName = "PCut" Then
                            Dim bmp As Bitmap
                            bmp = TryCast(rowTemp(ImageFieldName), Bitmap)
                            If Not bmp Is Nothing Then
                                bmp.Dispose()
                            End If

                            ds.Tables(ChildTableName).Rows.Remove(rowTemp)
                        End If
                    Else
                        blnRefresh = True
                    End If
                Next index
                For index As Integer = 0 To tmpDt.DefaultView.Count - 1
                    ' The order advances before each insert, so the first page gets start+step and
                    ' the last stays below the upper bound.
                    startPaste = startPaste + blankPages
                    dr = ds.Tables(ChildTableName).NewRow
                    ' Pasted pages always belong to the focused master row.
                    dr(MasterTablePKName) = Convert.ToInt32(GridView1.GetFocusedRowCellValue(GridView1.Columns(MasterTablePKName)))
                    If dtCopyPaste.TableName = "PCut" Then
                        dr(ChildTablePKName) = tmpDt.DefaultView(index).Row(ChildTablePKName)
                        dr("FileName") = tmpDt.DefaultView(index).Row("FileName")
                    Else
                        ' A copy gets a new page key and its own folder named after that key. The
                        ' source file is copied there as EtmpScan0.tif.
                        dr(ChildTablePKName) = GetMaxPageId()
                        strPath = tmpDt.DefaultView(index).Row("FileName")
                        If Not System.IO.Directory.Exists(ScanDocFolderName & "\" & dr(ChildTablePKName)) Then
                            System.IO.Directory.CreateDirectory(ScanDocFolderName & "\" & dr(ChildTablePKName))
                        End If
                        strnewName = ScanDocFolderName & "\" & dr(ChildTablePKName) & "\" & "EtmpScan0.tif"
                        dr("FileName") = strnewName
                        If CopyFile(strPath, strnewName, True) = False Then
                            ' If the file copy fails, that page is skipped. Its order step has
                            ' already been consumed, which leaves a gap in the sequence but not an
                            ' out-of-order value.
                            Continue For
                        End If
                    End If
                    dr(PageOrderFieldName) = startPaste
                    dr(ImageFieldName) = tmpDt.DefaultView(index).Row(ImageFieldName)
                    ds.Tables(ChildTableName).Rows.Add(dr)

                Next index
                tmpDt.Dispose()
                ' A cut clipboard is emptied after pasting; a copy can be pasted again.
                If dtCopyPaste.TableName = "PCut" Then dtCopyPaste.Clear()

                CallFocuseChangeEvent()
                RaiseEvent PasteOperationPerformed(newDocID)
                ViewExpandAll()
            ElseIf dtCopyPaste.TableName = "DCut" Or dtCopyPaste.TableName = "DCopy" Then
                If GetSelectionOn = DVViewer.SelectionOn.Document Then
                    ' Document paste asks whether to merge the pages into the focused document or
                    ' to place new documents before or after it. Cancelling the dialog changes
                    ' nothing.
                    Using frmMergeAsking As New frmPasteSelection
                    If frmMergeAsking.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Select Case frmMergeAsking.blnMerge
                            Case "Merge"

                                ' Merge targets the focused document, with the same bounds as
                                ' appending pages: from its last page order up to one above that.
                                maxDocId = Convert.ToInt32(GridView1.GetFocusedRowCellValue(GridView1.Columns(MasterTablePKName)))
                                layout_view_source = GridView1.GetDetailView(GridView1.FocusedRowHandle, 0)

                                startPaste = Convert.ToDouble(layout_view_source.GetRowCellValue(layout_view_source.RowCount - 1, PageOrderFieldName))
                                pageOrder = startPaste + 1
                            Case "After"
                                ' After uses the focused document's order and the next document's
                                ' order; on the last row the upper bound is one above the focused
                                ' document's order.
                                If GridView1.FocusedRowHandle = GridView1.RowCount - 1 Then
                                    startPaste = Convert.ToDouble(GridView1.GetRowCellValue(GridView1.FocusedRowHandle, DocOrderFieldName))
                                    pageOrder = startPaste + 1
                                Else
                                    startPaste = Convert.ToDouble(GridView1.GetRowCellValue(GridView1.FocusedRowHandle, DocOrderFieldName))
                                    pageOrder = Convert.ToDouble(GridView1.GetRowCellValue(GridView1.FocusedRowHandle + 1, DocOrderFieldName))
                                End If
                            Case "Before"
                                ' Before places the new documents between the previous and the
                                ' focused document. On the first row the lower bound is
                                ' one below the focused order.
                                If GridView1.FocusedRowHandle = 0 Then
                                    pageOrder = Convert.ToDouble(GridView1.GetRowCellValue(GridView1.FocusedRowHandle, DocOrderFieldName))
                                    startPaste = pageOrder - 1
                                Else
                                    startPaste = Convert.ToDouble(GridView1.GetRowCellValue(GridView1.FocusedRowHandle - 1, DocOrderFieldName))
                                    pageOrder = Convert.ToDouble(GridView1.GetRowCellValue(GridView1.FocusedRowHandle, DocOrderFieldName))
                                End If


                        End Select

                        ' Here the step spaces documents rather than pages. For example, After
                        ' with orders 4 and 5 and three documents gives new document orders 4.25,
                        ' 4.5 and 4.75.
                        blankPages = (pageOrder - startPaste) / (dtCopyPaste.Rows.Count + 1)
                        tmpDt = New DataTable
                        tmpDt = ds.Tables(ChildTableName).Clone
                        tmpDt.DefaultView.Sort = PageOrderFieldName
                        SetScrollVisibility(False)
                        Dim docPaste As Double = startPaste
                        For p As Integer = 0 To dtCopyPaste.Rows.Count - 1

                            Dim tmpPaskey As Integer
                            tmpPaskey = dtCopyPaste.Rows.Item(p)("DocPageId")
                            If frmMergeAsking.blnMerge = "Before" Or frmMergeAsking.blnMerge = "After" Then


                                ' Before and After create one new master row per clipboard
                                ' document. With newDocID 10 and two documents, the keys are 11
                                ' and 12.
                                newDocID = newDocID + 1
                                maxDocId = newDocID
                                Dim dr1 As DataRow
                                dr1 = ds.Tables(MasterTableName).NewRow
                                dr1(MasterTablePKName) = maxDocId
                                docPaste = docPaste + blankPages
                                dr1(DocOrderFieldName) = docPaste

                                dr1(DocFieldName) = "document" & dr1(MasterTablePKName).ToString
                                ds.Tables(MasterTableName).Rows.Add(dr1)
                                ' AcceptChanges commits the new document row at once, as the
                                ' deletions elsewhere in this class do.
                                ds.Tables(MasterTableName).AcceptChanges()

                            End If


                            ' The query is deferred, so each Count and indexed access re-runs it
                            ' over the current child table.
                            Dim rowsTemp As EnumerableRowCollection(Of DataRow) = From i In ds.Tables(ChildTableName) _
                                Where i.Item(MasterTablePKName) = tmpPaskey _
                                Select (i)

                            tmpDt.Clear()
                            If Not rowsTemp Is Nothing Then

                                For index As Integer = 0 To rowsTemp.Count - 1

                                    tmpDt.ImportRow(rowsTemp(index))
                                Next index
                                ' Removes from the highest position down. Since the query is
                                ' re-evaluated, taking off the last match keeps the lower
                                ' positions pointing at the same rows.
                                For i As Integer = rowsTemp.Count - 1 To 0 Step -1
                                    If dtCopyPaste.TableName = "DCut" Then
                                        Dim bmp As Bitmap
                                        bmp = TryCast(rowsTemp(i)(ImageFieldName), Bitmap)
                                        If Not bmp Is Nothing Then
                                            bmp.Dispose()
                                        End If

                                        ds.Tables(ChildTableName).Rows.Remove(rowsTemp(i))
                                    End If
                                Next i
                            Else
                                blnRefresh = True
                            End If
                            If frmMergeAsking.blnMerge = "Before" Or frmMergeAsking.blnMerge = "After" Then
                                ' A new document's pages restart from zero and step by the
                                ' document spacing. In Merge the running value carries on, so each
                                ' document's pages follow the previous one's.
                                startPaste = 0
                            End If
                            For index As Integer = 0 To tmpDt.DefaultView.Count - 1
                                startPaste = startPaste + blankPages
                                dr = ds.Tables(ChildTableName).NewRow
                                ' maxDocId is the new document key for Before/After, or the
                                ' focused document's key for Merge.
                                dr(MasterTablePKName) = maxDocId
                                If dtCopyPaste.TableName = "DCut" Then
                                    dr(ChildTablePKName) = tmpDt.DefaultView(index).Row(ChildTablePKName)
                                    dr("FileName") = tmpDt.DefaultView(index).Row("FileName")
                                Else
                                    ' As in page paste, a copied page gets a fresh key, folder and
                                    ' file copy, and is skipped if the copy fails.
                                    dr(ChildTablePKName) = GetMaxPageId()
                                    strPath = tmpDt.DefaultView(index).Row("FileName")
                                    If Not System.IO.Directory.Exists(ScanDocFolderName & "\" & dr(ChildTablePKName)) Then
                                        System.IO.Directory.CreateDirectory(ScanDocFolderName & "\" & dr(ChildTablePKName))
                                    End If
                                    strnewName = ScanDocFolderName & "\" & dr(ChildTablePKName) & "\" & "EtmpScan0.tif"
                                    dr("FileName") = strnewName

                                    If CopyFile(strPath, strnewName, True) = False Then
                                        Continue For
                                    End If
                                End If
                                dr(PageOrderFieldName) = startPaste
                                dr(ImageFieldName) = tmpDt.DefaultView(index).Row(ImageFieldName)
                                ds.Tables(ChildTableName).Rows.Add(dr)

                            Next index
                            If dtCopyPaste.TableName = "DCut" Then
                                ' On a cut, the source document's master row is removed once its
                                ' pages have moved; the first matching row is taken.
                                filterresult = From i In ds.Tables(MasterTableName) _
                                                Where i.Item(MasterTablePKName) = tmpPaskey _
                                                Select (i)
                                If Not filterresult Is Nothing Then

                                    ds.Tables(MasterTableName).Rows.Remove(filterresult(0))
                                End If
                            End If
                            tmpDt.Dispose()
                        Next p
                        ' The clipboard is cleared only after every document is processed, because
                        ' the loop reads its keys and TableName throughout.
                        If dtCopyPaste.TableName = "DCut" Then dtCopyPaste.Clear()
                        CallFocuseChangeEvent()

                        RaiseEvent PasteOperationPerformed(newDocID)
                        ViewExpandAll()
                    End If
                    End Using

                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            Call OptimizeMemory()
        End Try
    End Sub

End Class
