' Builds an in-memory master/child DataSet of documents and their pages and binds it to the
' DvViewer1 control, which shows each document with its pages beneath it. The Load handler creates
' both tables, names them and hands the viewer the column names to use before binding. Buttons
' then add rows straight to the bound tables, or call viewer methods for focus, merge, delete,
' cut/copy and navigation, and re-expand the view after each add. The counters r and p persist
' across clicks so that rows added at run time get page and document ids distinct from the fixed
' ones.
Imports System.Data.SqlClient
Imports GdPicture
Imports CustomLayoutControl
Namespace ZenvaVan
Public Class XtraForm3
    ''' <summary>
    ''' Holds both tables, so the viewer is bound to a single DataSet and finds each table by name.
    ''' </summary>
    Dim ds As New DataSet
    Dim dtMaster As New DataTable
    Dim dtChild As New DataTable
    Private oGdPictureImaging As New GdPictureImaging

    ''' <summary>
    ''' Both tables must be built and added to ds before Databind, since the viewer looks them up by
    ''' the names set on the following lines.
    ''' </summary>
    Private Sub XtraForm3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        createMasterTable()
        createChildTable()
        ds.Tables.Add(dtMaster)
        ds.Tables.Add(dtChild)

        ' These names must match the TableName and column names set in createMasterTable and
        ' createChildTable; both tables have their own OrderId column, so one name serves for
        ' document and page order.
        DvViewer1.MasterTableName = "Master"
        DvViewer1.ChildTableName = "Child"
        DvViewer1.MasterTablePKName = "DocId"
        DvViewer1.ChildTablePKName = "PageId"
        DvViewer1.PageOrderFieldName = "OrderId"
        DvViewer1.DocOrderFieldName = "OrderId"
        DvViewer1.DocFieldName = "DocName"
        DvViewer1.ImageFieldName = "img"


        DvViewer1.Databind(ds, True)


        ' The tables are still empty at this point; rows come later from the Add buttons.
        DvViewer1.ViewExpandAll()

    End Sub

    ''' <summary>
    ''' The master table has no primary key, so DocumentLoaded has to query it with Select rather
    ''' than Rows.Find.
    ''' </summary>
    Private Sub createMasterTable()
        dtMaster.Columns.Add("DocId", Type.GetType("System.Int32"))

        dtMaster.Columns.Add("DocName", Type.GetType("System.String"))
        dtMaster.Columns.Add("OrderId", Type.GetType("System.Double"))
        dtMaster.TableName = "Master"

    End Sub
    Private m_imageid As Integer
    ''' <summary>
    ''' Appends the two fixed pages of document v: v=1 gives PageIds 1 and 2, v=2 gives 3 and 4, v=3
    ''' gives 5 and 6. Any other value adds nothing. Since PageId is the child key, adding an id
    ''' that already exists throws ConstraintException, which is why callers check DocumentLoaded
    ''' first.
    ''' </summary>
    Private Sub OpenDocument(ByVal v As Int16)

        Dim dtrow As DataRow
        Dim cnt As Integer
        If v = 1 Then
            cnt = 0
            For i As Int16 = 1 To 2
                dtrow = dtChild.NewRow()
                dtrow("DocId") = 1
                dtrow("PageId") = i
                ' OrderId counts from zero within the document, so the first page gets 0 and the
                ' second gets 1, whatever their PageIds are.
                dtrow("OrderId") = cnt


                dtrow("FileName") = "scan" & CStr(i) & ".tif"


                dtrow("img") = Nothing

                dtChild.Rows.Add(dtrow)
                cnt = cnt + 1
            Next
        End If
        If v = 2 Then
            cnt = 0
            For i As Int16 = 3 To 4
                dtrow = dtChild.NewRow()
                dtrow("DocId") = 2
                dtrow("PageId") = i
                dtrow("OrderId") = cnt


                dtrow("FileName") = "scan" & CStr(i) & ".tif"


                dtrow("img") = Nothing

                dtChild.Rows.Add(dtrow)
                cnt = cnt + 1
            Next
        End If
        cnt = 0
        If v = 3 Then
            For i As Int16 = 5 To 6
                dtrow = dtChild.NewRow()
                dtrow("DocId") = 3
                dtrow("PageId") = i
                dtrow("OrderId") = cnt

                dtrow("FileName") = "scan" & CStr(i) & ".tif"


                dtrow("img") = Nothing

                dtChild.Rows.Add(dtrow)
                cnt = cnt + 1
            Next
        End If
    End Sub
    ''' <summary>
    ''' The next PageId for pages added at run time. It starts at 10, above the fixed PageIds 1 to
    ''' 6, and each add raises it by one.
    ''' </summary>
    Private r As Integer = 10
    ''' <summary>
    ''' The next DocId for documents added at run time. It starts at 4, after the fixed DocIds 1 to
    ''' 3.
    ''' </summary>
    Private p As Integer = 4
    Private Sub createChildTable()

        dtChild.Columns.Add("PageId", Type.GetType("System.Int32"))

        dtChild.Columns.Add("DocId", Type.GetType("System.Int32"))
        dtChild.Columns.Add("OrderId", Type.GetType("System.Double"))
        dtChild.Columns.Add("FileName", Type.GetType("System.String"))


        dtChild.Columns.Add("img", GetType(Byte()))
        dtChild.TableName = "Child"
        ' The primary key is column 0, PageId, so page ids must be unique across all documents and
        ' can be found by Rows.Find.
        Dim pkcol(0) As DataColumn
        pkcol(0) = dtChild.Columns(0)
        dtChild.PrimaryKey = pkcol

    End Sub

    Private Sub DvViewer1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub DvViewer1_PerformPageRightClick(ByVal e As System.Windows.Forms.MouseEventArgs)
        PageMenu.Location = Me.PointToClient(New Point(e.X, e.Y))

        PageMenu.Visible = True
    End Sub

    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        ' The document and page to focus are passed as the raw text of the two edit boxes.
        DvViewer1.SetPageFocus(TextEdit1.Text, TextEdit2.Text)
    End Sub

    Private Sub SimpleButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton2.Click
        DvViewer1.DeletePagesTillEnd()
    End Sub

    Private Sub SimpleButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton3.Click
        DvViewer1.MergeDocument(DVViewer.MergeTo.NextDocument)
    End Sub

    Private Sub SimpleButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton4.Click
        Try
            ' A failed delete is reported with the full exception text and does not stop the form.
            DvViewer1.DeleteSelectedPages()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub SimpleButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton5.Click
        DvViewer1.DeleteSelectedDocuments()
        Dim drow As DataRow = DvViewer1.GetFocusedDocInfo
    End Sub

    Private Sub SimpleButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton6.Click

    End Sub

    Private Sub SimpleButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton7.Click

    End Sub

    Private Sub SimpleButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton8.Click
        DvViewer1.MergeDocument(DVViewer.MergeTo.PreviousDocument)

    End Sub

    Private Sub SimpleButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub SimpleButton9_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton9.Click
        ' A cut can be undone with Escape, which the form's KeyDown handler passes on as
        ' RollbackCutOperation.
        DvViewer1.PerformCutCopyOperation(DVViewer.CutCopyPasteOperationMode.CutMode)

    End Sub

    Private Sub SimpleButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPaste.Click
    End Sub

    Private Sub SimpleButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton11.Click
        DvViewer1.PerformCutCopyOperation(DVViewer.CutCopyPasteOperationMode.Copy)
    End Sub

    Private Sub DvViewer1_FocusChanged(ByVal e As DVViewer.FocusArg)
        ' The paste button is enabled only when the viewer reports that there is something to
        ' paste.
        btnPaste.Enabled = e.PasteState
    End Sub

    Private Sub XtraForm3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            DvViewer1.RollbackCutOperation()
        End If
    End Sub

    Private Sub DvViewer1_PerformDoubleClick(ByVal e As System.Data.DataRow)
        MsgBox("O")
    End Sub

    Private Sub DvViewer1_DragDropPerformed(ByVal SourcePageID() As Integer, ByVal DestPageID As Integer) Handles DvViewer1.DragDropPerformed
    End Sub

    Private Sub DvViewer1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DvViewer1.Load

    End Sub



    ''' <summary>
    ''' Adds one page to document 1, using r for both PageId and OrderId. The first click adds
    ''' PageId 10 and the next adds 11. The page is focused before r is raised, so that focus goes
    ''' to the row just added.
    ''' </summary>
    Private Sub SimpleButton10_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton10.Click
        Dim dtrow As DataRow
        dtrow = dtChild.NewRow()
        dtrow("DocId") = 1
        dtrow("PageId") = r
        dtrow("OrderId") = r
        dtrow("FileName") = "scan" & CStr(r) & ".tif"


        dtrow("img") = Nothing

        dtChild.Rows.Add(dtrow)
        DvViewer1.ViewExpandAll()
        DvViewer1.SetPageFocus(1, r)
        r = r + 1
    End Sub

    ''' <summary>
    ''' Adds a new document with DocId and OrderId p, plus one page with PageId r. On the first
    ''' click that is document 4 with page 10, and both counters then advance.
    ''' </summary>
    Private Sub SimpleButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton12.Click
        Dim dtrow = dtMaster.NewRow
        dtrow("DocId") = p
        dtrow("OrderId") = p
        dtrow("DocName") = "Document1 - Thumbnail created by GDPicture ThumbnailHQ funtion"
        dtMaster.Rows.Add(dtrow)

        dtrow = dtChild.NewRow()
        dtrow("DocId") = p
        dtrow("PageId") = r
        dtrow("OrderId") = r
        dtrow("FileName") = "scan" & CStr(r) & ".tif"
        dtrow("img") = Nothing

        dtChild.Rows.Add(dtrow)
        DvViewer1.ViewExpandAll()
        DvViewer1.SetPageFocus(p, r)
        r = r + 1
        p = p + 1
    End Sub



    Private Sub DvViewer1_PerformPageRightClick_1(ByVal e As System.Windows.Forms.MouseEventArgs) Handles DvViewer1.PerformPageRightClick
        ' Control.MousePosition is in screen coordinates, which is what the popup is placed by.
        PopupMenu1.ShowPopup(Control.MousePosition)
    End Sub

    Private Sub SimpleButton15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton15.Click
        ' The four navigation buttons differ only in the MoveTo value they pass.
        DvViewer1.MovePosition(DVViewer.MoveTo.First)
    End Sub

    Private Sub SimpleButton16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton16.Click
        DvViewer1.MovePosition(DVViewer.MoveTo.Last)
    End Sub

    Private Sub SimpleButton14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton14.Click
        DvViewer1.MovePosition(DVViewer.MoveTo.Previous)
    End Sub

    Private Sub SimpleButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton13.Click
        DvViewer1.MovePosition(DVViewer.MoveTo.Next)
    End Sub

    ''' <summary>
    ''' Returns True if the document row already exists, or if either of its two fixed pages is
    ''' already in the child table. For example, DocumentLoaded(2, 3) checks DocId 2 and then
    ''' PageIds 3 and 4. The page checks stop a duplicate key even if the master row was deleted
    ''' while its pages stayed.
    ''' </summary>
    Private Function DocumentLoaded(ByVal docId As Integer, ByVal firstPageId As Integer) As Boolean
        Return dtMaster.Select("DocId = " & CStr(docId)).Length > 0 OrElse dtChild.Rows.Find(firstPageId) IsNot Nothing OrElse dtChild.Rows.Find(firstPageId + 1) IsNot Nothing
    End Function

    Private Sub SimpleButton17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton17.Click
        ' Document 1 owns PageIds 1 and 2, so both ids and the document row are checked before
        ' anything is added.
        If DocumentLoaded(1, 1) Then Return
        Dim dtrow = dtMaster.NewRow
        dtrow("DocId") = 1
        dtrow("OrderId") = 1
        dtrow("DocName") = "Document1 - Thumbnail created by GDPicture ThumbnailHQ funtion"
        dtMaster.Rows.Add(dtrow)
        ' The fixed PageIds mean each Add button can load its pages once; a second click adds
        ' nothing.
        OpenDocument(1)
        DvViewer1.ViewExpandAll()
    End Sub

    Private Sub SimpleButton18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton18.Click
        ' Document 2 owns PageIds 3 and 4.
        If DocumentLoaded(2, 3) Then Return
        Dim dtrow = dtMaster.NewRow
        dtrow("DocId") = 2
        dtrow("OrderId") = 2
        dtrow("DocName") = "Document2 - Thumbnail created by GDPicture ThumbnailHQ funtion"
        dtMaster.Rows.Add(dtrow)
        OpenDocument(2)
        DvViewer1.ViewExpandAll()
    End Sub

    Private Sub SimpleButton19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton19.Click
        ' Document 3 owns PageIds 5 and 6; the steps are the same as for the other two fixed
        ' documents.
        If DocumentLoaded(3, 5) Then Return
        Dim dtrow = dtMaster.NewRow
        dtrow("DocId") = 3
        dtrow("OrderId") = 3
        dtrow("DocName") = "Document3 - Thumbnail created by GDPicture ThumbnailHQ funtion"
        dtMaster.Rows.Add(dtrow)
        OpenDocument(3)
        DvViewer1.ViewExpandAll()
    End Sub
End Class
End Namespace
