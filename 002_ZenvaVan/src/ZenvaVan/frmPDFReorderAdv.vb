' Presents the pages of a PDF held by another form's editor control as a thumbnail grid that the
' user can drag to reorder or select to delete, and applies each change to that editor straight
' away. Load sets up the grid and two bound tables: one hidden master row and one child row per
' page. It then starts a worker thread that builds each thumbnail on the UI thread through Invoke
' and adds it to the grid. Each drag or delete event from the grid is turned into editor calls by
' converting the grid's zero-based page ids into the editor's one-based page numbers. OK or Cancel
' suspend the worker, and FormClosing sets the stop flag and resumes it so the thread can leave
' its loop.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports GalbeRio.DV4Sec
Imports GalbeRio
Imports System.Threading
Imports AxVSPDFEditorX

Namespace ZenvaVan
Public Class frmPDFReorderAdv

#Region "Variables"

    Dim ds As New DataSet
    Dim dtMaster As New DataTable
    Dim dtChild As New DataTable
    ''' <summary>
    ''' Temp folder handed to the grid as its scan folder in Setdvscan.
    ''' </summary>
    Dim strAssemblyFolderName As String = System.IO.Path.GetTempPath & "\Melranex\Assembly\"
    ''' <summary>
    ''' The new instance is replaced in Load by the main window's or the editor form's control, so
    ''' every page operation acts on that document.
    ''' </summary>
    Friend WithEvents PDFViewer As New AxVSPDFEdit
    Dim blnThreadStoped As Boolean
    Dim ThumbnailPerRow As Integer = 9
    Dim ThumbnailRowperView As Integer = 4
    Dim LastLoadedThumbnail As Integer
    ''' <summary>
    ''' Chooses which form's editor is edited and whether the Save button is shown.
    ''' </summary>
    Dim blnMain As Boolean
    Dim blnLoadThumbnails As Boolean = False
    Public OrderChanged As Boolean = False
#End Region

    Sub New(Optional ByVal blnMain As Boolean = False)
        InitializeComponent()
        Me.blnMain = blnMain
        If blnMain Then
            btnOK.Text = "&Save"
            cmdCancel.Text = "&Cancel"
        Else
            btnOK.Visible = False
            cmdCancel.Text = "&Cancel"
        End If

    End Sub
#Region "Form Events"


    Private Sub frmPDFReorderAdv_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)

            Setdvscan()

            'Add Dummy master row
            Dim drM As DataRow = dtMaster.NewRow
            ' Every child row uses DocId 1, so all pages sit under this one master row, which
            ' Setdvscan hides.
            drM("DocId") = 1
            drM("DocName") = "Document"
            drM("OrderId") = 1
            dtMaster.Rows.Add(drM)

            ' The tables only exist after Setdvscan, so binding must come after it.
            DvReorder.Databind(ds, True)
            DvReorder.SetReadOnly = False
            DvReorder.ZoomLevel = 53
            If blnMain Then
                PDFViewer = objMain.AxVSPDFEditmain
            Else
                PDFViewer = frmobjpdfeditor.AxVSPDFEdit1
            End If


            ' A one-page document cannot be reduced further, matching the rule in btnDelete_Click
            ' that at least one page must remain.
            If PDFViewer.pageCount = 1 Then btnDelete.Enabled = False


            ' Thumbnails are loaded by a worker thread, each page drawn on the UI thread through
            ' Invoke, so the dialog opens before every page is drawn.
            th = New Thread(AddressOf LoadDocuments)
            th.Start()
            ' Changing the height and restoring it raises a resize, so the layout is worked out
            ' again once the form is showing.
            Me.Height += 1
            Me.Height -= 1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.show_error Then MessageBox.Show(ex.ToString)
        Finally

        End Try
    End Sub
    Private Delegate Sub Display(ByVal dt As DataRow)
    ''' <summary>
    ''' Marshals LoadThumb onto the UI thread, so the bound table is only changed there.
    ''' </summary>
    Dim addThumb As New Display(AddressOf LoadThumb)
    ''' <summary>
    ''' Runs on the UI thread and adds one finished page row, keeping the label in step with the
    ''' number of rows loaded so far.
    ''' </summary>
    Public Sub LoadThumb(ByVal row As DataRow)


        Try
            dtChild.Rows.Add(row)
            lblPageCount.Text = "Page Count: " & dtChild.Rows.Count
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub LoadDocuments(ByVal o As Object)


        Try

            ' The editor control is used only on the UI thread, so it is read through Invoke.
            For i As Integer = 1 To Me.Invoke(New Func(Of Integer)(Function() PDFViewer.pageCount))
                ' Set by Cancel or FormClosing, and checked before each page is built.
                If blnThreadStoped Then Exit Sub
                Dim dr As DataRow
                dr = dtChild.NewRow
                dr("PageId") = i
                dr("DocId") = 1
                dr("OrderId") = i
                dr("FileName") = 1
                ' The page image is drawn on the UI thread, scaled to a separate 170 by 220 copy
                ' that is kept in the row, and disposed when the Using block ends.
                Using imgPage As System.Drawing.Image = Me.Invoke(New Func(Of Integer, System.Drawing.Image)(Function(page) CreateThumbnailFromVisage(PDFViewer, page, 170, 220, 0, 0)), i)
                    dr("img") = imgPage.GetThumbnailImage(170, 220, Nothing, Nothing)
                End Using
                Me.Invoke(addThumb, dr)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.show_error Then MessageBox.Show(ex.ToString)
        Finally

        End Try
    End Sub

    Private Sub createMasterTable()
        Try
            dtMaster.Columns.Add("DocId", System.Type.GetType("System.Int32"))
            dtMaster.Columns.Add("DocName", System.Type.GetType("System.String"))
            ' OrderId is a Double in both tables, and the grid reads it as the page and document
            ' order field.
            dtMaster.Columns.Add("OrderId", System.Type.GetType("System.Double"))
            dtMaster.TableName = "Master"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.show_error Then MessageBox.Show(ex.ToString)
        Finally

        End Try
    End Sub

    Private Sub createChildTable()
        Try
            dtChild.Columns.Add("PageId", System.Type.GetType("System.Int32"))
            dtChild.Columns.Add("DocId", System.Type.GetType("System.Int32"))
            dtChild.Columns.Add("OrderId", System.Type.GetType("System.Double"))
            dtChild.Columns.Add("FileName", System.Type.GetType("System.String"))
            ' Typed Object so the row can hold the thumbnail Image.
            dtChild.Columns.Add("img", System.Type.GetType("System.Object"))
            dtChild.TableName = "Child"
            'Set the primary key on ID
            Dim dcId(1) As DataColumn
            ' PageId, the first column, is the key, so each page number may appear only once.
            dcId(0) = dtChild.Columns(0)
            dtChild.PrimaryKey = dcId
        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.show_error Then MessageBox.Show(ex.ToString)
        Finally

        End Try
    End Sub
    Private Sub Setdvscan()
        Try

            DvReorder.MasterTableName = "Master"
            DvReorder.ChildTableName = "Child"
            DvReorder.MasterTablePKName = "DocId"
            DvReorder.ChildTablePKName = "PageId"

            DvReorder.PageOrderFieldName = "OrderId"
            DvReorder.DocOrderFieldName = "OrderId"
            DvReorder.DocFieldName = "DocName"
            DvReorder.ImageFieldName = "img"
            DvReorder.ScanDocFolderName = strAssemblyFolderName
            DvReorder.MaxThumbnailSize = 200
            DvReorder.MasterRowVisibility = False

            createMasterTable()
            createChildTable()

            ds.Tables.Add(dtMaster)
            ds.Tables.Add(dtChild)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.show_error Then MessageBox.Show(ex.ToString)
        Finally

        End Try

    End Sub

    Private Sub frmPDFReorderAdv_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            DvReorder.ReleaseBitmapResources()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.show_error Then MessageBox.Show(ex.ToString)
        Finally

        End Try
    End Sub
    Dim th As Thread
    Private Sub frmPDFReorderAdv_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The flag ends the loading loop, and a thread suspended by OK or Cancel is resumed so it can exit.
        blnThreadStoped = True
        ' ThreadState is a bit set, so the suspended states are tested with And, and a running or
        ' stopped thread is left as it is.
        If (th.ThreadState And (ThreadState.Suspended Or ThreadState.SuspendRequested)) <> 0 Then th.Resume()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The stop flag is not set here, because setting DialogResult closes the form and
        ' FormClosing sets it and resumes the thread.
        If th.ThreadState <> ThreadState.Stopped Then th.Suspend()
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

#End Region


    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        If th.ThreadState <> ThreadState.Stopped Then th.Suspend()
        blnThreadStoped = True
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Page ids are zero-based, and the +1 turns them into editor page numbers. For sources before
    ''' the target, each earlier move shifts later pages down, so aftr is subtracted. For sources at
    ''' or after it, bef places each page after the one moved before it. Sources {0,1} with
    ''' destination 5 give movePage(1,4) twice, and sources {5,6} with destination 2 give
    ''' movePage(6,2) and then movePage(7,3).
    ''' </summary>
    Private Sub DvReorder_ChangePageOrder(ByVal SourcePageID() As Integer, ByVal DestPageID As Integer) Handles DvReorder.DragDropPerformed
        Try
            If SourcePageID IsNot Nothing Then
                Dim bef As Integer = 0
                Dim aftr As Integer = 0

                For i As Integer = 0 To SourcePageID.Count - 1

                    If SourcePageID(i) + 1 < DestPageID Then
                        PDFViewer.movePage(SourcePageID(i) + 1 - aftr, DestPageID - 1)
                        aftr += 1
                    Else
                        PDFViewer.movePage(SourcePageID(i) + 1, DestPageID + bef)
                        bef += 1
                    End If
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.show_error Then MessageBox.Show(ex.ToString)
        Finally

        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            ' Deletion goes ahead only if at least one page would remain. With 3 pages and all 3
            ' selected, 3 - 3 = 0, so the message is shown instead.
            If dtChild.Rows.Count - DvReorder.GetSelectedPageCount >= 1 Then
                DvReorder.DeleteSelectedPages()
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(MainModule.Message("A214"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.show_error Then MessageBox.Show(ex.ToString)
        Finally

        End Try
    End Sub

    Private Sub DvReorder_ScrollThumbnails(ByVal blnScrollDown As Boolean) Handles DvReorder.ScrollThumbnails
        Try

        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.show_error Then MessageBox.Show(ex.ToString)
        Finally

        End Try
    End Sub

    Private Sub DvReorder_SelectedPagesDeleted(ByVal DeletedPageID() As Integer) Handles DvReorder.SelectedPagesDeleted
        Try
            If DeletedPageID IsNot Nothing Then
                ' Deleting from the last id to the first means that, when the ids are ascending,
                ' removing a page does not shift the numbers of the pages still to be deleted.
                For i As Integer = DeletedPageID.Count - 1 To 0 Step -1
                    PDFViewer.deletePage(DeletedPageID(i) + 1)
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.show_error Then MessageBox.Show(ex.ToString)
        Finally

        End Try
    End Sub

    Private Sub ZoomTrackBarControl1_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomTrackBarControl1.EditValueChanged
        ' The trackbar value is passed straight to the grid's zoom. Load starts the grid at 53.
        DvReorder.ZoomLevel = ZoomTrackBarControl1.EditValue
    End Sub
End Class
End Namespace
