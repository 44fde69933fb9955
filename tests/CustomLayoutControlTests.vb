Imports System.Windows.Forms
Imports Xunit
Imports CustomLayoutControl

' DVViewer placed on a host form the way the scanner form sets it up (Master/Child tables, DocId/PageId,
' OrderId, DocName, img), bound with Databind and walked page by page with MovePosition (Xvfb display).
Public Class CustomLayoutControlTests

    Private Shared Function Pages() As DataSet
        Dim ds As New DataSet
        Dim master As DataTable = ds.Tables.Add("Master")
        master.Columns.Add("DocId", GetType(Integer)) : master.Columns.Add("DocName") : master.Columns.Add("OrderId", GetType(Integer))
        Dim child As DataTable = ds.Tables.Add("Child")
        child.Columns.Add("PageId", GetType(Integer)) : child.Columns.Add("DocId", GetType(Integer))
        child.Columns.Add("OrderId", GetType(Integer)) : child.Columns.Add("img", GetType(Image)) : child.Columns.Add("FileName")
        master.Rows.Add(1, "Invoice", 1)
        For p As Integer = 1 To 3
            child.Rows.Add(10 + p, 1, p, New Bitmap(40, 52), "p" & p & ".tif")
        Next
        Return ds
    End Function

    Private Shared Function Viewer() As DVViewer
        Dim dv As New DVViewer With {.Dock = DockStyle.Fill}
        dv.MasterTableName = "Master" : dv.ChildTableName = "Child"
        dv.MasterTablePKName = "DocId" : dv.ChildTablePKName = "PageId"
        dv.PageOrderFieldName = "OrderId" : dv.DocOrderFieldName = "OrderId"
        dv.DocFieldName = "DocName" : dv.ImageFieldName = "img" : dv.MaxThumbnailSize = 200
        Return dv
    End Function

    <Fact>
    Public Sub ViewerShowsTheDocumentsPagesAndMovesThroughThem()
        Dim dv As DVViewer = Viewer()
        Using frm As New Form
            frm.Controls.Add(dv)
            frm.Show()
            dv.Databind(Pages(), True)
            Application.DoEvents()

            dv.MovePosition(DVViewer.MoveTo.MoveLast)
            Assert.Equal(13, CInt(dv.GetFocusedPageInfo("PageId")))
            dv.MovePosition(DVViewer.MoveTo.MovePrevious)
            Assert.Equal(12, CInt(dv.GetFocusedPageInfo("PageId")))
            dv.MovePosition(DVViewer.MoveTo.MoveFirst)
            Assert.Equal(11, CInt(dv.GetFocusedPageInfo("PageId")))
            ' At the first page MovePrevious stays there, as MoveNext stays on the last.
            dv.MovePosition(DVViewer.MoveTo.MovePrevious)
            Assert.Equal(11, CInt(dv.GetFocusedPageInfo("PageId")))
        End Using
    End Sub

    ' Merging moves the focused document's pages behind the previous document's last page; the first
    ' document has no previous one and stays as it is.
    <Fact>
    Public Sub MergeIntoThePreviousDocumentAppendsThePages()
        Dim ds As DataSet = Pages()
        ds.Tables("Master").Rows.Add(2, "Receipt", 2)
        ds.Tables("Child").Rows.Add(21, 2, 1, New Bitmap(40, 52), "r1.tif")
        Dim dv As DVViewer = Viewer()
        Using frm As New Form
            frm.Controls.Add(dv)
            frm.Show()
            dv.Databind(ds, True)
            Application.DoEvents()

            dv.SetPageFocus(1, 11)
            dv.MergeDocument(DVViewer.MergeTo.MovePrevious)
            Assert.Equal(4, ds.Tables("Child").Rows.Count)

            dv.SetPageFocus(2, 21)
            dv.MergeDocument(DVViewer.MergeTo.MovePrevious)
            Dim merged = ds.Tables("Child").Select("DocId = 1", "OrderId")
            Assert.Equal(New Integer() {11, 12, 13, 21}, merged.Select(Function(r) CInt(r("PageId"))).ToArray())
            Assert.Equal(4, CInt(merged(3)("OrderId")))
            Assert.Empty(ds.Tables("Child").Select("DocId = 2"))
        End Using
    End Sub

    ' Deleting a document takes all of its pages with it; the other document's page stays.
    <Fact>
    Public Sub DeleteDocumentRemovesEveryPageOfIt()
        Dim ds As DataSet = Pages()
        ds.Tables("Master").Rows.Add(2, "Receipt", 2)
        ds.Tables("Child").Rows.Add(21, 2, 1, New Bitmap(40, 52), "r1.tif")
        Dim dv As DVViewer = Viewer()
        Using frm As New Form
            frm.Controls.Add(dv)
            frm.Show()
            dv.Databind(ds, True)
            Application.DoEvents()

            dv.DeleteDocument(1)
            Assert.Equal(New Integer() {21}, ds.Tables("Child").Rows.Cast(Of DataRow).Select(Function(r) CInt(r("PageId"))).ToArray())
        End Using
    End Sub

End Class
