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

    <Fact>
    Public Sub ViewerShowsTheDocumentsPagesAndMovesThroughThem()
        Dim dv As New DVViewer With {.Dock = DockStyle.Fill}
        dv.MasterTableName = "Master" : dv.ChildTableName = "Child"
        dv.MasterTablePKName = "DocId" : dv.ChildTablePKName = "PageId"
        dv.PageOrderFieldName = "OrderId" : dv.DocOrderFieldName = "OrderId"
        dv.DocFieldName = "DocName" : dv.ImageFieldName = "img" : dv.MaxThumbnailSize = 200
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

End Class
