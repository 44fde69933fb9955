Imports System.IO
Imports DevExpress.XtraEditors
Imports VSPDFEditorX

Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ' The grid's Append, Split and Re-order of a PDF: the file is checked out, its pages are changed in
    ' AxVSPDFEditmain through the editor's dialog and it is checked in (a new version when chosen), as
    ' "Edit PDF" does through the editor window.
    Private Sub popmnuApndPdf_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popmnuApndPdf.ItemClick
        EditPdfPages("Append")
    End Sub

    Private Sub popmnuSplitPdf_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popmnuSplitPdf.ItemClick
        EditPdfPages("Split")
    End Sub

    Private Sub popReorderGrid_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popReorderGrid.ItemClick
        EditPdfPages("Reorder")
    End Sub

    ''' <summary>
    ''' strAction is "Append", "Reorder" or anything else, which is taken as Split. blnChanged
    ''' decides at the end between checking the file in and undoing its checkout. strChkOutId holds
    ''' the file ID only while a checkout is pending, so that the Catch knows what to undo.
    ''' </summary>
    Private Sub EditPdfPages(ByVal strAction As String)
        Dim blnChanged As Boolean = False, strChkOutId As String = Nothing
        Try
            ' Only row IDs that start with "FL" are handled; any other focused row ends the method
            ' before anything is checked out.
            Dim strfileid As String = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")
            If strfileid.Substring(0, 2) <> "FL" Then Exit Sub
            ' GetPath returns a ">"-separated string. Part 0 is "False" on failure; otherwise it
            ' is kept as the row's Path for check-in. Part 1 is the file name, which is tested for
            ' ".pdf" and appended to the checkout folder.
            Dim arrPath() As String = GetPath(strfileid, "N").Split(">")
            If arrPath(0) = "False" Then Exit Sub
            If Not arrPath(1).ToLower.EndsWith(".pdf") Then
                XtraMessageBox.Show(Message("A122"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If
            ' Both the CheckOut result and blnCheckoutScan must be true to go on; from here the
            ' file is checked out, so its ID is recorded for the Catch.
            If clsFile.CheckOut(True) = False OrElse blnCheckoutScan = False Then Exit Sub
            strChkOutId = strfileid
            Dim strPdfPath As String = getXml("CheckoutPath") & "\" & arrPath(1)
            ' The checked-out copy's attributes are reset to Normal, so a read-only flag cannot
            ' block the later SaveEx over it.
            File.SetAttributes(strPdfPath, FileAttributes.Normal)
            ' A nonzero Load result means the PDF could not be opened. blnChanged stays False, so
            ' the checkout is undone below.
            If AxVSPDFEditmain.Load(strPdfPath, "") <> 0 Then
                XtraMessageBox.Show(Me, Message("A193"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf strAction = "Append" Then
                Dim fMerge As New frmPdfMerge(True)
                If fMerge.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso AxVSPDFEditmain.IsPasswordOK(fMerge.strfladrs, "") Then
                    ' The page range is the typed text when the second range option is chosen,
                    ' otherwise the dialog's own strPgRng.
                    Dim strpgrng As String = IIf(fMerge.RdgPgRng.SelectedIndex = 1, fMerge.txtPgRng.Text, fMerge.strPgRng)
                    ' The array is indexed by radgrpPos.SelectedIndex in this order; for example,
                    ' index 1 inserts the pages at the end.
                    Dim arrPos() As TxVSPDFInsertPagesPosition = {TxVSPDFInsertPagesPosition.VSPDFInsertPagesAfterStart, TxVSPDFInsertPagesPosition.VSPDFInsertPagesAtEnd, TxVSPDFInsertPagesPosition.VSPDFInsertPagesBeforeStart, TxVSPDFInsertPagesPosition.VSPDFInsertPagesBeforeEnd}
                    AxVSPDFEditmain.insertPagesFromPDF(fMerge.strfladrs, "", strpgrng, arrPos(fMerge.radgrpPos.SelectedIndex))
                    blnChanged = True
                End If
                fMerge.Dispose()
            ElseIf strAction = "Reorder" Then
                ' Reorder edits the loaded document directly, so whether anything changed is read
                ' from the editor's Changed flag rather than from the dialog result.
                Dim fReorder As New frmPdfReorder(AxVSPDFEditmain.pageCount, True)
                fReorder.ShowDialog()
                blnChanged = AxVSPDFEditmain.Changed
                fReorder.Dispose()
            Else
                Dim fExtract As New frmPdfExtract(AxVSPDFEditmain.pageCount)
                If fExtract.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso fExtract.rdgSplt.SelectedIndex = 1 AndAlso CInt(fExtract.spnSplit.EditValue) <= 1 Then
                    ' Page 0 is no page (A200, as in the editor); splitting from page 1 would move every
                    ' page, so at least one page must remain.
                    XtraMessageBox.Show(Me, Message(IIf(CInt(fExtract.spnSplit.EditValue) <= 0, "A200", "A214")), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ElseIf fExtract.DialogResult = Windows.Forms.DialogResult.OK Then
                    ' The part goes into a folder of the temp path named as the target and is imported there.
                    If Not Directory.Exists(IO.Path.GetTempPath & fExtract.btnsave.Text.Trim) Then Directory.CreateDirectory(IO.Path.GetTempPath & fExtract.btnsave.Text.Trim)
                    Dim strPart As String = IO.Path.GetTempPath & fExtract.btnsave.Text.Trim & "\" & fExtract.txtFileName.Text.Trim
                    If fExtract.rdgSplt.SelectedIndex = 0 Then
                        ' Extract uses range "1" when the first range option is chosen, otherwise
                        ' the typed range; the open file itself is left unchanged.
                        AxVSPDFEditmain.extractPagesToFile(strPart, IIf(fExtract.rgppgrng.SelectedIndex = 0, "1", fExtract.txtpgrng.Text.Trim))
                    Else
                        ' Example: splitting a 10-page file at page 4 writes pages "4-10" to the
                        ' part, then deletes 10 - 4 + 1 = 7 pages starting at page 4, which leaves
                        ' pages 1-3.
                        AxVSPDFEditmain.extractPagesToFile(strPart, fExtract.spnSplit.EditValue.ToString & "-" & AxVSPDFEditmain.pageCount)
                        ' Split: the pages from the split page on leave this file, saved before the
                        ' import, which loads the part into the same editor.
                        AxVSPDFEditmain.deletePages(CInt(fExtract.spnSplit.EditValue.ToString), AxVSPDFEditmain.pageCount - CInt(fExtract.spnSplit.EditValue.ToString) + 1)
                        AxVSPDFEditmain.SaveEx(strPdfPath, TxVSPDFSaveMode.vspdModePreserve)
                    End If
                    Dim arrfiles As New ArrayList
                    arrfiles.Add(strPart)
                    frmImport = New frmAddFileFolder(fExtract.strfldrnm, False)
                    ' This is the index of the part path's last backslash, which is the length of
                    ' the temp folder that holds the part.
                    frmImport.intFolderPathLength = strPart.LastIndexOf("\")
                    frmImport.AddFileFolder(arrfiles)
                    frmImport.arrImpFilesFolders.AddRange(arrfiles)
                    frmImport.chkImportDelete.Visible = False
                    blnActivate = True
                    arrNotDeleted.Clear()
                    ' Only a Split counts as a change to the original, and only when the import
                    ' succeeds with blnStatusScan set; a plain extract leaves blnChanged False, so
                    ' the original's checkout is undone.
                    If frmImport.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso blnStatusScan AndAlso fExtract.rdgSplt.SelectedIndex = 1 Then
                        blnChanged = True
                    End If
                End If
                fExtract.Dispose()
            End If

            If blnChanged Then
                ' Split has already saved the shortened file before the import, so only Append and
                ' Reorder save here; New then empties the editor before check-in.
                If strAction <> "Split" Then AxVSPDFEditmain.SaveEx(strPdfPath, TxVSPDFSaveMode.vspdModePreserve)
                AxVSPDFEditmain.New()
                ' A one-row table describes the file for CheckIn: its name, stored path and ID,
                ' the size stored in CONTAINER, and OCR set to 0.
                Dim tblfile As New DataTable
                tblfile.Columns.Add("Name", GetType(String))
                tblfile.Columns.Add("Path", GetType(String))
                tblfile.Columns.Add("ID", GetType(String))
                tblfile.Columns.Add("Size", GetType(Double))
                tblfile.Columns.Add("OCR", GetType(Double))
                Dim nrowfile As DataRow = tblfile.NewRow
                nrowfile("Name") = IO.Path.GetFileName(strPdfPath)
                nrowfile("ID") = strfileid
                nrowfile("Path") = arrPath(0)
                Dim fbCmd As New FirebirdSql.Data.FirebirdClient.FbCommand("select FILESIZE from CONTAINER where FILEID = @p0")
                fbCmd.Parameters.Add("@p0", strfileid)
                ' Rows(0) needs a CONTAINER row for this FILEID; an empty result throws, and
                ' because strChkOutId is still set, the Catch undoes the checkout.
                nrowfile("Size") = objDB.cmdDataset(fbCmd, New DataSet, Nothing, "S").Tables("S").Rows(0)(0)
                nrowfile("OCR") = 0
                Dim blnKeep As Boolean
                ' strChkOutId is cleared before CheckIn, so a failure inside the check-in does not
                ' also make the Catch undo the checkout.
                strChkOutId = Nothing
                ' The tab page is refilled only when CheckIn reports success.
                If clsFile.CheckIn(True, blnKeep, nrowfile) Then FillTabPage()
            Else
                strChkOutId = Nothing
                UndoPdfCheckOut(strfileid)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            ' A failure after the checkout (extract, save ...) undoes it.
            If strChkOutId IsNot Nothing Then UndoPdfCheckOut(strChkOutId)
        Finally
            ' The editor is emptied on every path, so the checked-out PDF does not stay loaded
            ' after this method.
            AxVSPDFEditmain.New()
        End Try
    End Sub

    ' Undoes the checkout on the file's row again (an import refills the grid).
    Private Sub UndoPdfCheckOut(ByVal strFileId As String)
        AxVSPDFEditmain.New()
        ' LocateByValue searches the ID column from row 0. The found handle is then focused and
        ' selected as the only row, so that row is the one selected when UndoCheckOut runs.
        blnClickOnGrid = True
        gvActiveView.ClearSelection()
        gvActiveView.FocusedRowHandle = gvActiveView.LocateByValue(0, gvActiveView.Columns("ID"), strFileId)
        gvActiveView.SelectRow(gvActiveView.FocusedRowHandle)
        clsFile.UndoCheckOut()
    End Sub

End Class
End Namespace
