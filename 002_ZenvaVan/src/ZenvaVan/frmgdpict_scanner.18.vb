' Event handlers on the scanner form that edit the scanned batch: they commit a pending
' colour-channel image, cut, copy and paste pages, delete pages or documents, merge documents and
' split a document, working through the dvScan viewer and the dsscan dataset with its Master and
' Child tables. Each edit except Copy appends a row to dtChanges as a history entry. That row
' holds the next pkChangeid, an ActionId, the snapshot file name built from dscounter, and the
' page the action applies to. Most structural edits then call SerialiseDataset, and several clear
' blnscanProf while they run and set it back to True afterwards. Every handler catches its own
' exceptions, writes them with WriteLog and shows a message box only when show_error is True.
Imports System
Imports System.IO
Imports System.Windows.Forms
Imports System.Collections
Imports GdPicture
Imports System.Drawing
Imports System.Security.AccessControl
Imports GdPicture.WIAAutomation
Imports OpenDialog
Imports System.Data.OleDb
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Net.Mail
Imports System.Configuration.ConfigurationManager
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Rt Btn"

    ''' <summary>
    ''' Runs when the green adjustment control is validated and commits the adjusted image, if there
    ''' is one, as the main image.
    ''' </summary>
    Private Sub rptbgreen_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles rptbgreen.Validating
        Try
            ' Undo is enabled even when no pending image exists, because a change row is still
            ' logged below.
            tbtnUndo.Enabled = True
            ' A zero tmp_main_image_id means no adjusted image is pending, so Main_image_id is
            ' only redisplayed unchanged.
            If tmp_main_image_id <> 0 Then
                If Main_image_id <> 0 Then
                    ' The old main image is released before its id is overwritten, so its
                    ' GdPicture handle is not left allocated.
                    oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                End If
                ' The main image becomes a clone of the pending image, which lets the pending
                ' handle be released right away and reset to zero.
                Main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(tmp_main_image_id)
                oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                tmp_main_image_id = 0
            End If
            GdViewer1.DisplayFromGdPictureImage(Main_image_id)
            Dim drchange As DataRow
            drchange = dtChanges.NewRow
            ' PKID takes the incremented counter value and the counter is then raised to match.
            ' For example, a pkChangeid of 4 gives a row with PKID 5 and leaves pkChangeid at 5.
            drchange("PKID") = pkChangeid + 1
            pkChangeid = pkChangeid + 1
            drchange("ActionId") = ActionId.Green
            ' Colour edits record ViewMode 1, while the structural edits further down record 0.
            drchange("ViewMode") = 1
            ' The name uses the current dscounter value; for example, dscounter 3 gives
            ' "Scannerxml_3.xml".
            drchange("DSname") = "Scannerxml_" & dscounter & ".xml"
            drchange("UndoFlag") = 0
            drchange("Current_Pagename") = strCurrentfilename
            drchange("Pageid") = iCurrtentPageID
            drchange("Action Name") = "Change Green Component"
            dtChanges.Rows.Add(drchange)
            ShowPageAfterChanges()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs when the blue adjustment control is validated. It follows the same commit-and-log
    ''' sequence as the green handler, logging ActionId.Blue.
    ''' </summary>
    Private Sub rptbblue_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles rptbblue.Validating
        Try
            tbtnUndo.Enabled = True
            If tmp_main_image_id <> 0 Then
                If Main_image_id <> 0 Then
                    oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                End If
                Main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(tmp_main_image_id)
                oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                tmp_main_image_id = 0
            End If
            GdViewer1.DisplayFromGdPictureImage(Main_image_id)
            Dim drchange As DataRow
            drchange = dtChanges.NewRow
            drchange("PKID") = pkChangeid + 1
            pkChangeid = pkChangeid + 1
            drchange("ActionId") = ActionId.Blue
            drchange("ViewMode") = 1
            drchange("DSname") = "Scannerxml_" & dscounter & ".xml"
            drchange("UndoFlag") = 0
            drchange("Current_Pagename") = strCurrentfilename
            drchange("Pageid") = iCurrtentPageID
            drchange("Action Name") = "Change Blue Component"
            dtChanges.Rows.Add(drchange)
            ShowPageAfterChanges()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs when the red adjustment control is validated. It follows the same commit-and-log
    ''' sequence as the green handler, logging ActionId.Red.
    ''' </summary>
    Private Sub rptbred_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles rptbred.Validating
        Try
            tbtnUndo.Enabled = True
            If tmp_main_image_id <> 0 Then
                If Main_image_id <> 0 Then
                    oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                End If
                Main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(tmp_main_image_id)
                oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                tmp_main_image_id = 0
            End If
            GdViewer1.DisplayFromGdPictureImage(Main_image_id)
            Dim drchange As DataRow
            drchange = dtChanges.NewRow
            drchange("PKID") = pkChangeid + 1
            pkChangeid = pkChangeid + 1
            drchange("ActionId") = ActionId.Red
            drchange("ViewMode") = 1
            drchange("DSname") = "Scannerxml_" & dscounter & ".xml"
            drchange("UndoFlag") = 0
            drchange("Current_Pagename") = strCurrentfilename
            drchange("Pageid") = iCurrtentPageID
            drchange("Action Name") = "Change Red Component"
            dtChanges.Rows.Add(drchange)
            ShowPageAfterChanges()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Cut Copy Paste"

    ''' <summary>
    ''' Shared by the toolbar and popup Cut items, and does nothing when the Master table has no
    ''' documents.
    ''' </summary>
    Private Sub tbtnCut_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnCut.ItemClick, poptbtncut.ItemClick
        Try
            If dsscan.Tables("Master").Rows.Count > 0 Then
                ' Move mode is used here, whereas Copy uses Copy mode, and a Cut is logged as a
                ' change while a Copy is not.
                dvScan.PerformCutCopyOperation(CustomLayoutControl.DVViewer.CutCopyPasteOperationMode.Move)
                Dim drchange As DataRow
                drchange = dtChanges.NewRow

                ' These positional column writes are followed by a named write to "Action Name" on
                ' the same row.
                drchange(0) = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                drchange(1) = ActionId.Cut
                drchange(2) = 0
                drchange(3) = "Scannerxml_" & dscounter & ".xml"
                drchange(4) = 0
                drchange(5) = strCurrentfilename
                drchange(6) = iCurrtentPageID
                drchange("Action Name") = "Cut"

                dtChanges.Rows.Add(drchange)
                ' Select(...).Count is simply the number of Child rows, so ipagecnt can only grow.
                ' For example, with ipagecnt at 10 and 8 Child rows it stays 10. Here it is taken
                ' after the cut.
                ipagecnt = Math.Max(ipagecnt, dsscan.Tables("Child").AsEnumerable.Select(Function(row) row.Item("PageId")).Count)
                SerialiseDataset()
                ' Paste is enabled on both the toolbar and the popup menu so either can complete
                ' the move.
                tbtnPaste.Enabled = True
                poptbtnPaste.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Copy only arms Paste: it adds no change row, does not serialise and leaves Undo as it is.
    ''' </summary>
    Private Sub tbtnCopy_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnCopy.ItemClick, poptbtncopy.ItemClick
        Try
            If dsscan.Tables("Master").Rows.Count > 0 Then
                dvScan.PerformCutCopyOperation(CustomLayoutControl.DVViewer.CutCopyPasteOperationMode.Copy)
                tbtnPaste.Enabled = True
                poptbtnPaste.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Shared by the toolbar and popup Paste items, and guarded on the Master table holding at
    ''' least one document.
    ''' </summary>
    Private Sub tbtnPaste_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPaste.ItemClick, poptbtnPaste.ItemClick
        Try
            If dsscan.Tables("Master").Rows.Count > 0 Then
                ' iDocucnt is passed to the viewer's paste operation.
                dvScan.PerformPasteOperation(iDocucnt)
                ' The page count is taken after the paste, so pasted pages can raise ipagecnt.
                ipagecnt = Math.Max(ipagecnt, dsscan.Tables("Child").AsEnumerable.Select(Function(row) row.Item("PageId")).Count)
                Dim drchange As DataRow
                drchange = dtChanges.NewRow

                drchange(0) = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                drchange(1) = ActionId.Paste
                drchange(2) = 0
                drchange(3) = "Scannerxml_" & dscounter & ".xml"
                drchange(4) = 0
                drchange(5) = strCurrentfilename
                drchange(6) = iCurrtentPageID
                drchange("Action Name") = "Paste"

                dtChanges.Rows.Add(drchange)
                SerialiseDataset()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Delete Doc Page"

    ''' <summary>
    ''' Deletes the selected pages after a Yes answer to the confirmation message; no selection or a
    ''' No answer leaves everything untouched.
    ''' </summary>
    Private Sub tbtnDelPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDelPg.ItemClick
        Try
            If dvScan.GetSelectedPageInfo.Count > 0 Then
                If XtraMessageBox.Show(Me, Message("A304"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    tbtnUndo.Enabled = True
                    ' AcceptChanges commits all pending row states in the Child table before the
                    ' deletion begins.
                    dsscan.Tables("Child").AcceptChanges()
                    ' blnscanProf stays False for the whole edit and is set back to True only on
                    ' the success path, so an exception leaves it False.
                    blnscanProf = False
                    ' Unlike the Delete Till End handler, the count here is taken before the pages
                    ' are removed, so ipagecnt keeps the higher pre-deletion count.
                    ipagecnt = Math.Max(ipagecnt, dsscan.Tables("Child").AsEnumerable.Select(Function(row) row.Item("PageId")).Count)
                    dvScan.DeleteSelectedPages()
                    Dim drchange As DataRow
                    drchange = dtChanges.NewRow

                    drchange(0) = pkChangeid + 1
                    pkChangeid = pkChangeid + 1
                    drchange(1) = ActionId.DeletePage
                    drchange(2) = 0
                    drchange(3) = "Scannerxml_" & dscounter & ".xml"
                    drchange(4) = 0
                    drchange(5) = strCurrentfilename
                    drchange(6) = iCurrtentPageID
                    drchange("Action Name") = "Delete Page"

                    dtChanges.Rows.Add(drchange)
                    ' The dataset is serialised only after the change row has been added.
                    SerialiseDataset()
                    enable_Disable_Import(0)
                    blnscanProf = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Deletes from the selected page to the end after its own confirmation message. It uses the
    ''' same flag, log and serialise sequence as single-page delete, but without AcceptChanges.
    ''' </summary>
    Private Sub tbtnDeletetillend_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDeletetillend.ItemClick

        Try

            If dvScan.GetSelectedPageInfo.Count > 0 Then
                If XtraMessageBox.Show(Me, Message("A321"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    tbtnUndo.Enabled = True
                    blnscanProf = False
                    dvScan.DeletePagesTillEnd()
                    ' The count is taken after the deletion, but Math.Max still keeps any earlier
                    ' higher value.
                    ipagecnt = Math.Max(ipagecnt, dsscan.Tables("Child").AsEnumerable.Select(Function(row) row.Item("PageId")).Count)

                    Dim drchange As DataRow
                    drchange = dtChanges.NewRow

                    drchange(0) = pkChangeid + 1
                    pkChangeid = pkChangeid + 1
                    drchange(1) = ActionId.DeleteTillEnd
                    drchange(2) = 0
                    drchange(3) = "Scannerxml_" & dscounter & ".xml"
                    drchange(4) = 0
                    drchange(5) = strCurrentfilename
                    drchange(6) = iCurrtentPageID
                    drchange("Action Name") = "Delete Till End"

                    dtChanges.Rows.Add(drchange)
                    SerialiseDataset()
                    enable_Disable_Import(0)
                    blnscanProf = True

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Shared by the toolbar and popup delete-document items; it checks the selected documents
    ''' rather than the selected pages.
    ''' </summary>
    Private Sub tbtnDeleteDoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDeleteDoc.ItemClick, popDocDelete.ItemClick
        Try
            If dvScan.GetSelectedDocInfo.Count > 0 Then
                If XtraMessageBox.Show(Me, Message("A320"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    tbtnUndo.Enabled = True
                    blnscanProf = False
                    ' No page count is updated here, unlike the page-deletion handlers.
                    dvScan.DeleteSelectedDocuments()
                    Dim drchange As DataRow
                    drchange = dtChanges.NewRow

                    drchange(0) = pkChangeid + 1
                    pkChangeid = pkChangeid + 1
                    drchange(1) = ActionId.DeleteDoc
                    drchange(2) = 0
                    drchange(3) = "Scannerxml_" & dscounter & ".xml"
                    drchange(4) = 0
                    drchange(5) = strCurrentfilename
                    drchange(6) = iCurrtentPageID
                    drchange("Action Name") = "Delete Document"

                    dtChanges.Rows.Add(drchange)
                    SerialiseDataset()
                    enable_Disable_Import(0)
                    blnscanProf = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Merge Doc"
    ''' <summary>
    ''' Merges into the previous document. The only guard is that Master has at least one row; the
    ''' selection is not checked here.
    ''' </summary>
    Private Sub tbtnMrgPrev_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnMrgPrev.ItemClick, popbtndocMergeprev.ItemClick
        Try
            If dsscan.Tables("Master").Rows.Count > 0 Then
                tbtnUndo.Enabled = True
                blnscanProf = False
                dvScan.MergeDocument(CustomLayoutControl.DVViewer.MergeTo.Previous)
                Dim drchange As DataRow
                drchange = dtChanges.NewRow

                drchange(0) = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                drchange(1) = ActionId.MergeDocPrev
                drchange(2) = 0
                drchange(3) = "Scannerxml_" & dscounter & ".xml"
                drchange(4) = 0
                drchange(5) = strCurrentfilename
                drchange(6) = iCurrtentPageID
                drchange("Action Name") = "Merge Prev Doc"

                dtChanges.Rows.Add(drchange)
                SerialiseDataset()
                blnscanProf = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of the previous-merge handler, using MergeTo.Next and logging ActionId.MergeDocNext.
    ''' </summary>
    Private Sub tbtnMrgNext_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnMrgNext.ItemClick, popbtndocMergNext.ItemClick
        Try
            If dsscan.Tables("Master").Rows.Count > 0 Then
                tbtnUndo.Enabled = True
                blnscanProf = False
                dvScan.MergeDocument(CustomLayoutControl.DVViewer.MergeTo.Next)
                Dim drchange As DataRow
                drchange = dtChanges.NewRow

                drchange(0) = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                drchange(1) = ActionId.MergeDocNext
                drchange(2) = 0
                drchange(3) = "Scannerxml_" & dscounter & ".xml"
                drchange(4) = 0
                drchange(5) = strCurrentfilename
                drchange(6) = iCurrtentPageID
                drchange("Action Name") = "Merge Next Doc"

                dtChanges.Rows.Add(drchange)
                SerialiseDataset()
                blnscanProf = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
#End Region

#Region "Paste Merge Split"
    ''' <summary>
    ''' Splits a new document off starting at the selected page, and acts only when exactly one page
    ''' is selected.
    ''' </summary>
    Private Sub tbtnSplit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnSplit.ItemClick, poptbtnSplit.ItemClick
        Dim alPages As New ArrayList
        Try
            alPages = dvScan.GetSelectedPageInfo
            If alPages.Count = 1 Then


                tbtnUndo.Enabled = True
                Dim drnewrow As DataRow
                Dim drt As DataRow
                Dim drpickedPage As DataRow = alPages(0)


                ' Rows.Find looks the page up by the primary key of the Child table, so that table
                ' needs a primary key for this lookup to work.
                Dim drchild As DataRow = dsscan.Tables("Child").Rows.Find(drpickedPage("PageId"))
                ' The page's file name and id are captured here because the change row logs them
                ' instead of the current-page fields used by the other handlers.
                Dim filen As String = drchild("FileName")
                Dim pageId As Integer = drchild("PageId")

                blnscanProf = False

                ' Without a custom name, the name is built from iflnmcntr plus iDocucnt before the
                ' increment. For example, iflnmcntr 0 and iDocucnt 2 give "Document_2", while the
                ' new document gets id 3.
                If blncustomname = False Then
                    strDocName = String.Format("Document_{0}", iflnmcntr + iDocucnt)
                Else
                    strDocName = setFileName()
                End If

                ' The incremented value serves as both the new document id and its order id.
                iDocucnt = iDocucnt + 1

                dvScan.SplitDocumentFromSelectedPage(iDocucnt, strDocName)
                drnewrow = dsscan.Tables("Master").NewRow
                drnewrow("DocId") = iDocucnt
                drnewrow("DocName") = strDocName
                drnewrow("OrderId") = iDocucnt
                Dim docflr As String
                ' A focused node whose Path is "DV" maps to strfolderid; any other node supplies
                ' its own Path as the folder.
                If trvBatLocation.FocusedNode("Path") = "DV" Then
                    docflr = strfolderid
                Else
                    docflr = trvBatLocation.FocusedNode("Path")
                End If

                ' The new document's profile is registered under the new id, name, folder, section
                ' and batch description, with the NotdoOCRImport OCR setting.
                profpropbat.setFiledetailsprofiledata(iDocucnt.ToString, strDocName, docflr, section, txtBatDesc.EditValue, "", ProfileProperties.OCRProf.NotdoOCRImport)

                drt = dtChanges.NewRow
                drt(0) = pkChangeid + 1
                pkChangeid = pkChangeid + 1

                drt(1) = ActionId.Split
                drt(2) = 0
                drt(3) = "Scannerxml_" & dscounter & ".xml"
                drt(4) = 0
                drt(5) = filen
                drt(6) = pageId
                drt("Action Name") = "Split"

                dtChanges.Rows.Add(drt)

                ' Serialisation happens after the split, the profile entry and the change row have
                ' all been recorded.
                SerialiseDataset()

                blnscanProf = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

End Class
End Namespace
