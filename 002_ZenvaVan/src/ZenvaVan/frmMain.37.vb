' Splits and merges PDF files that are stored in the repository and shown in the main grid, using
' the PDF editor control AxVSPDFEditmain. Each handler works on the focused grid row and follows
' the same sequence: resolve the file, check it out, load the checked-out copy into the editor,
' collect options in a dialog, edit and save the copy, then check it back in through clsFile. The
' split handler also imports the extracted pages as a new file and refreshes the original row's
' thumbnail, size, page count and version. Every exit path clears the editor with New(), which
' releases the loaded file. Every abort before check-in calls clsFile.UndoCheckOut so the file is
' not left checked out.
Imports AxVSPDFEditorX
Imports VSPDFEditorX
Imports DevExpress.XtraTreeList.Nodes
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Commands
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTabbedMdi
Imports DevExpress.XtraTab
Imports DevExpress.XtraTab.ViewInfo

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Validates a comma-separated page list such as "1,3-5" against the loaded document. The list
    ''' is split on commas, and each range is split on "-", giving 1, 3 and 5. Only the two ends of
    ''' a range are checked. Each number must be between 1 and pageCount. Returns False after the
    ''' first failure, showing A195 for a number above pageCount or A200 for zero or less. Returns
    ''' True otherwise. A blank or non-numeric entry makes CInt throw, and the exception reaches the
    ''' caller's Catch.
    ''' </summary>
    Private Function Chk_page_Exists_splt(ByVal strPgRng As String) As Object
        Dim k As Object = New Object()
        Dim pgrng As ArrayList = New ArrayList()
        Dim obj_noArray(), obj_pgrng() As String
        Dim elmt As String
        obj_noArray = strPgRng.Split(New Char(0) {","c})
        For Each elmt In obj_noArray
            ' InStr returns the 1-based position of "-", or 0 if it is absent, so any nonzero
            ' result counts as True here.
            If InStr(elmt, "-") Then
                obj_pgrng = elmt.Split(New Char(0) {"-"c})
                For Each pgno In obj_pgrng
                    pgrng.Add(pgno)
                Next
            Else
                pgrng.Add(elmt)
            End If
        Next
        ' The ArrayList holds strings, so each entry is converted with CInt before it is compared.
        For Each k In pgrng
            If CInt(k.ToString) > AxVSPDFEditmain.pageCount Then
                XtraMessageBox.Show(Me, Message("A195"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            ElseIf CInt(k.ToString) <= 0 Then
                XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Extracts pages from the focused PDF into a new file, or splits it at a page. In split mode,
    ''' the pages from that page onward move to a new file and are removed from the original. The
    ''' new file is imported through frmAddFileFolder, and the shortened or unchanged original is
    ''' checked back in as a split. blnSpltChkOut is True only while this handler holds a checkout
    ''' that has not yet been passed to CheckIn. The Catch block uses it to decide whether to undo
    ''' the checkout.
    ''' </summary>
    Private Sub popmnuSplitPdf_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popmnuSplitPdf.ItemClick
        Dim fExtract As frmPdfExtract = Nothing, blnSpltChkOut As Boolean = False
        Try
            Dim strPath, strfrmid, strPathInfo, strpgrng, strfldrpth, strfldrnm, fldr_id, strfrmsplt As String, RowIndx As Integer, Page_Count As Integer, strAryPath() As String, strIDPath() As String, bytarr() As Byte, output_stream As MemoryStream, img As Image, filsize As Double, strFilesize As String, intFileSize As Integer
            Dim pswrd_split As Boolean
            ' The row's ID is needed later to find the same row again after the grid changes.
            ' strPath is the folder that holds the file; it is compared with the active tab's Tag.
            strfrmid = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")
            strPath = IO.Path.GetDirectoryName(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Path"))
            RowIndx = gvActiveView.FocusedRowHandle

            ' Only rows whose ID starts with "FL" are processed. Any other row makes the handler
            ' do nothing.
            If strfrmid.Substring(0, 2) = "FL" Then
                ' GetPath returns fields separated by ">". A first field of "False" means the path
                ' could not be resolved, and the second field is the file name checked for a .pdf
                ' extension.
                strPathInfo = MainModule.GetPath(strfrmid, "N")
                If strPathInfo.Split(CType(">", Char))(0) = "False" Then Exit Sub
                strAryPath = strPathInfo.Split(CType(">", Char))
                If strAryPath(1).ToLower.EndsWith(".pdf") Then
                    Call clsFile.CheckOut(True)
                    ' The checked-out copy is used only when blnCheckoutScan is set after the
                    ' CheckOut call. Otherwise nothing more happens.
                    If blnCheckoutScan Then
                        blnSpltChkOut = True
                        strfldrpth = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Path")
                        ' The working file is the checkout folder from the XML settings joined
                        ' directly to the file name.
                        strfladrs_pdf = getXml("CheckoutPath")
                        strfladrs_pdf = strfladrs_pdf & strAryPath(1)
                        ' Setting the attributes to Normal clears any read-only flag, so that
                        ' SaveEx can overwrite the copy later.
                        System.IO.File.SetAttributes(strfladrs_pdf, System.IO.FileAttributes.Normal)

                        ' A nonzero result from Load leads to the password prompt. If no password
                        ' is given, blnpswd_notGiven is set and the handler aborts. The flag is
                        ' reset on both paths so the next call starts clean.
                        If AxVSPDFEditmain.Load(strfladrs_pdf, "") <> 0 Then open_pswdDFile()
                        If blnpswd_notGiven Then
                            blnpswd_notGiven = False
                            AxVSPDFEditmain.New()
                            Call clsFile.UndoCheckOut()
                            Exit Sub
                        End If
                        blnpswd_notGiven = False
                        ' An empty document cannot be split, so a page count of zero shows A165
                        ' and undoes the checkout.
                        If AxVSPDFEditmain.pageCount > 0 Then
                            fExtract = New frmPdfExtract(AxVSPDFEditmain.pageCount)
                            If fExtract.ShowDialog = Windows.Forms.DialogResult.OK Then
                                WaitCursor()
                                ' rdgSplt index 0 means extract and index 1 means split at a page.
                                ' In extract mode, rgppgrng index 0 takes the current page and
                                ' index 1 takes the typed range, which is the only case that needs
                                ' list validation.
                                If fExtract.rdgSplt.SelectedIndex = 0 AndAlso fExtract.rgppgrng.SelectedIndex = 1 Then
                                    If Not Chk_page_Exists_splt(fExtract.txtpgrng.Text.Trim) Then
                                        AxVSPDFEditmain.New()
                                        Call clsFile.UndoCheckOut()
                                        Exit Sub
                                    End If
                                ElseIf fExtract.rdgSplt.SelectedIndex = 1 Then
                                    ' The split page from the spin editor must lie between 1 and
                                    ' pageCount. The same messages as the list check are used, and
                                    ' each failure undoes the checkout.
                                    If CInt(fExtract.spnSplit.EditValue) > AxVSPDFEditmain.pageCount Then
                                        XtraMessageBox.Show(Me, Message("A195"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        AxVSPDFEditmain.New()
                                        Call clsFile.UndoCheckOut()
                                        Exit Sub
                                    ElseIf CInt(fExtract.spnSplit.EditValue) <= 0 Then

                                        XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        AxVSPDFEditmain.New()
                                        Call clsFile.UndoCheckOut()
                                        Exit Sub
                                    End If
                                End If
                                ' The extracted file goes to a subfolder of the system temp
                                ' folder, named from the text of the dialog's btnsave. The
                                ' subfolder is created when it is missing.
                                If Not Directory.Exists(IO.Path.GetTempPath() & fExtract.btnsave.Text.Trim()) Then Directory.CreateDirectory(IO.Path.GetTempPath() & fExtract.btnsave.Text.Trim())

                                fldr_id = fExtract.btnsave.Text.Trim() & "\" & fExtract.txtFileName.Text.Trim()
                                strfldrnm = fExtract.strfldrnm
                                strfrmsplt = IO.Path.GetTempPath
                                strfrmsplt &= fldr_id
                                If fExtract.rdgSplt.SelectedIndex = 0 Then
                                    If fExtract.rgppgrng.SelectedIndex = 0 Then
                                        AxVSPDFEditmain.extractPagesToFile(strfrmsplt, AxVSPDFEditmain.CurrentPage)
                                    Else
                                        AxVSPDFEditmain.extractPagesToFile(strfrmsplt, fExtract.txtpgrng.Text.Trim)
                                    End If
                                Else
                                    ' For a split at page N of a P-page document, pages N through
                                    ' P are extracted and then P-N+1 pages are deleted from page
                                    ' N. For example, with 10 pages and a split at 4, the range
                                    ' "4-10" goes to the new file and deletePages(4, 7) leaves
                                    ' pages 1 to 3.
                                    strpgrng = (fExtract.spnSplit.EditValue.ToString() + "-") & AxVSPDFEditmain.pageCount
                                    AxVSPDFEditmain.extractPagesToFile(strfrmsplt, strpgrng)
                                    AxVSPDFEditmain.deletePages(CInt(fExtract.spnSplit.EditValue.ToString()), AxVSPDFEditmain.pageCount - CInt(fExtract.spnSplit.EditValue.ToString()) + 1)
                                End If
                                ' The source is saved back over the checked-out copy in both
                                ' modes. In extract mode it is unchanged.
                                AxVSPDFEditmain.SaveEx(strfladrs_pdf, TxVSPDFSaveMode.vspdModePreserve)

                                ' The page count and thumbnail are taken after any deletion, so
                                ' they describe the shortened original. New() then releases the
                                ' file.
                                Page_Count = AxVSPDFEditmain.pageCount
                                bytarr = MainModule.CreateThumbnail(strfladrs_pdf, WT, HT, 0, 1)
                                AxVSPDFEditmain.New()
                                Application.DoEvents()
                                gvActiveView.SelectRow(RowIndx)


                                Dim arrpath As New ArrayList()
                                arrpath.Add(strfrmsplt)
                                ' The import form is opened on the target folder with the
                                ' extracted file preloaded. Its delete option is hidden.
                                frmImport = New frmAddFileFolder(strfldrnm, False)
                                Call frmImport.GET_PROFILE_SECTION()
                                Call frmImport.AddFileFolder(arrpath, Nothing)
                                frmImport.chkImportDelete.Visible = False

                                blnActivate = True
                                ' arrNotDeleted is emptied and blnActivate is set before the
                                ' import dialog is shown.
                                arrNotDeleted.Clear()
                                ' The extracted file is only kept when the import dialog returns
                                ' OK and blnStatusScan is set. On any other outcome, the
                                ' original's checkout is undone and its saved edits are not
                                ' checked in.
                                If frmImport.ShowDialog = Windows.Forms.DialogResult.OK Then
                                    If blnStatusScan Then
                                        ' Shows A190 after an extract or A198 after a split, then
                                        ' goes on to check in the original.
                                        If fExtract.rdgSplt.SelectedIndex = 0 Then
                                            XtraMessageBox.Show(Me, Message("A190"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Else
                                            XtraMessageBox.Show(Me, Message("A198"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        End If

                                    Else
                                        blnClickOnGrid = True
                                        gvActiveView.SelectRow(RowIndx)
                                        AxVSPDFEditmain.New()
                                        Call clsFile.UndoCheckOut()
                                        fExtract.Dispose()
                                        Exit Sub
                                    End If
                                Else
                                    gvActiveView.SelectRow(RowIndx)
                                    AxVSPDFEditmain.New()
                                    Call clsFile.UndoCheckOut()
                                    fExtract.Dispose()
                                    Exit Sub
                                End If

                                ' A one-row DataTable row describes the original file for CheckIn.
                                ' The row is created with NewRow but is not added to the table.
                                Dim dtsplit As New DataTable
                                Dim dcsplit(4) As DataColumn
                                dcsplit(0) = New DataColumn("Name", Type.GetType("System.String"))
                                dcsplit(1) = New DataColumn("Path", Type.GetType("System.String"))
                                dcsplit(2) = New DataColumn("ID", Type.GetType("System.String"))
                                dcsplit(3) = New DataColumn("Size", Type.GetType("System.Double"))
                                dcsplit(4) = New DataColumn("OCR", Type.GetType("System.Double"))
                                dtsplit.Columns.AddRange(dcsplit)
                                Dim drSplit As DataRow = dtsplit.NewRow()
                                drSplit("Name") = IO.Path.GetFileName(strfladrs_pdf)
                                ' The ID is the last segment of the grid's Path value, and GetPath
                                ' on that ID supplies the stored location.
                                drSplit("ID") = IO.Path.GetFileName(strfldrpth)
                                strIDPath = MainModule.GetPath(drSplit("ID"), "N").Split(CType(">", Char))
                                drSplit("Path") = strIDPath(0)
                                drSplit("OCR") = OCR.ReOCR
                                ' The ID is placed inside a quoted SQL literal, so any single
                                ' quotes in it are doubled.
                                drSplit("Size") = objDB.cmdExecuteScalar("select filesize from container where fileid='" & Convert.ToString(drSplit("ID")).Replace("'", "''") & "'", False)
                                ' The flag is cleared before CheckIn, so an exception raised
                                ' during or after check-in does not also undo the checkout.
                                blnSpltChkOut = False
                                ' pswrd_split is False when passed in and is read afterwards to
                                ' decide whether the checkout columns are cleared.
                                If clsFile.CheckIn(True, pswrd_split, drSplit, clsFile.OpenMode.Split, strfrmid) Then
                                    Dim i As Integer = 0
                                    If Not clsFile.blnCheckinClose Then
                                        ' The grid is refreshed in place only when it is showing
                                        ' the file's folder or search results. Otherwise the
                                        ' cached folder data is updated through EditHashTable.
                                        If tcmain.SelectedTabPage.Tag = strPath OrElse MainModule.objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                                            ' Each row is checked for the matching ID, because the
                                            ' focused row may have moved since the handler
                                            ' started.
                                            For i = 0 To MainModule.objMain.gvActiveView.RowCount - 1
                                                If gvActiveView.GetRowCellValue(i, "ID").ToString = strfrmid Then
                                                    MainModule.objMain.gvActiveView.SetRowCellValue(i, "Thumbnail", bytarr)
                                                    If MainModule.objMain.gvActiveView.FocusedRowHandle = i Then
                                                        ' When the updated row is focused, its profile is
                                                        ' reloaded, and next-page navigation is enabled only
                                                        ' if more than one page remains.
                                                        ShowProfile(IO.Path.GetFileName(strfldrpth))
                                                        If Page_Count > 1 Then
                                                            MainModule.objMain.cmdNextPg.Enabled = True
                                                        Else
                                                            MainModule.objMain.cmdNextPg.Enabled = False
                                                        End If
                                                    End If
                                                    ' A cell that reads back as a Bitmap gets the large
                                                    ' icon for the file extension. Otherwise the
                                                    ' thumbnail bytes are decoded into a Bitmap and
                                                    ' stored.
                                                    If TypeOf MainModule.objMain.gvActiveView.GetRowCellValue(i, "Thumbnail") Is System.Drawing.Bitmap Then
                                                        MainModule.objMain.gvActiveView.SetRowCellValue(i, "Thumbnail", MainModule.getLargeIcon(IO.Path.GetExtension(MainModule.objMain.gvActiveView.GetRowCellValue(RowIndx, "Name"))))
                                                    Else
                                                        output_stream = New MemoryStream(bytarr)
                                                        img = New Bitmap(output_stream)
                                                        MainModule.objMain.gvActiveView.SetRowCellValue(i, "Thumbnail", img)
                                                    End If
                                                    If pswrd_split = False Then
                                                        MainModule.objMain.gvActiveView.SetRowCellValue(i, "Check Out", "")
                                                        MainModule.objMain.gvActiveView.SetRowCellValue(i, "Out By", "")
                                                        MainModule.objMain.gvActiveView.SetRowCellValue(i, "Icon", GetIconIDX(IO.Path.GetExtension(strfladrs_pdf), 0, False))
                                                    End If
                                                    MainModule.objMain.gvActiveView.SetRowCellValue(i, "Modified Date", GetServerDateTime())
                                                    MainModule.objMain.gvActiveView.SetRowCellValue(i, "Accessed Date", GetServerDateTime())
                                                    MainModule.objMain.gvActiveView.SetRowCellValue(i, "PageCount", Page_Count)

                                                    filsize = objDB.cmdExecuteScalar("Select FileSize from container where fileid ='" & Convert.ToString(MainModule.objMain.gvActiveView.GetRowCellValue(i, "ID")).Replace("'", "''") & "'", False)
                                                    ' The size in bytes is divided by 1024 and rounded
                                                    ' to an Integer. For example, 1500 bytes gives 1.46,
                                                    ' shown as "1 KB". Any size that rounds to 0, such
                                                    ' as 400 bytes, is shown as "1 KB" as well.
                                                    intFileSize = filsize / 1024

                                                    strFilesize = intFileSize.ToString & " KB"
                                                    If strFilesize = "0 KB" Then strFilesize = "1 KB"

                                                    MainModule.objMain.gvActiveView.SetRowCellValue(i, "Display Size", strFilesize.ToString)
                                                    MainModule.objMain.gvActiveView.SetRowCellValue(i, "Size", filsize.ToString)

                                                    ' When versioning is on, a blank Version cell
                                                    ' becomes 2, and any other value is incremented by
                                                    ' 1.
                                                    If blnCreateVersion Then
                                                        If MainModule.objMain.gvActiveView.GetRowCellValue(i, MainModule.objMain.gvActiveView.Columns("Version")).ToString = " " Or MainModule.objMain.gvActiveView.GetRowCellValue(i, MainModule.objMain.gvActiveView.Columns("Version")).ToString = "" Then
                                                            MainModule.objMain.gvActiveView.SetRowCellValue(i, "Version", 2)
                                                        Else
                                                            MainModule.objMain.gvActiveView.SetRowCellValue(i, "Version", CDbl(MainModule.objMain.gvActiveView.GetRowCellValue(i, MainModule.objMain.gvActiveView.Columns("Version")).ToString) + 1)
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        Else
                                            Call MainModule.EditHashTable(IO.Path.GetFileName(MainModule.objMain.trvExplorer.FocusedNode("Path")), True)
                                        End If
                                    End If
                                End If
                            Else
                                AxVSPDFEditmain.New()
                                Call clsFile.UndoCheckOut()
                            End If
                            fExtract.Dispose()
                        Else
                            XtraMessageBox.Show(Message("A165"), strDVTitleClient, Windows.Forms.MessageBoxButtons.OK)
                            AxVSPDFEditmain.New()
                            Call clsFile.UndoCheckOut()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are logged, and shown to the user only when show_error is set. The checkout
            ' is undone only if the handler still owns it.
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
            If blnSpltChkOut Then
                AxVSPDFEditmain.New()
                Call clsFile.UndoCheckOut()
            End If
        Finally
            ' The Finally block always releases the dialog, restores the cursor and clears the
            ' editor, whether the handler completed, aborted or failed.
            If fExtract IsNot Nothing Then fExtract.Dispose()
            DefaultCursorSB()
            AxVSPDFEditmain.New()
        End Try
    End Sub

    ''' <summary>
    ''' Inserts pages from another PDF, chosen in frmPdfMerge, into the focused PDF, then checks the
    ''' result in as an append. The user needs the CREATEVERSION right on the row's SEID and
    ''' OWNERID; without it, message A49 is shown. blnMrgChkOut plays the same role as blnSpltChkOut
    ''' in the split handler.
    ''' </summary>
    Private Sub popmnuApndPdf_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popmnuApndPdf.ItemClick
        Dim strAryPath() As String
        Dim strfrmid As String, fMerge As frmPdfMerge = Nothing, blnMrgChkOut As Boolean = False
        Try
            Dim strPathInfo, strfladrs_pdf_temp, strPgrngOnPath As String
            Dim strIDPath() As String
            strfrmid = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")
            Select Case strfrmid.Substring(0, 2)
                Case "FL"
                    strPathInfo = MainModule.GetPath(strfrmid, "N")
                    If strPathInfo.Split(CType(">", Char))(0) = "False" Then Exit Sub
                    strAryPath = strPathInfo.Split(CType(">", Char))
                    ' The merge dialog is given the name of the folder that holds the file. It is
                    ' created before the rights check, and Finally disposes it on every path.
                    fMerge = New frmPdfMerge(True, IO.Path.GetFileName(IO.Path.GetDirectoryName(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Path"))))
                    If FileFolderRight(MainModule.objMain.gvActiveView.GetRowCellValue(MainModule.objMain.gvActiveView.FocusedRowHandle, "SEID"), MainModule.objMain.gvActiveView.GetRowCellValue(MainModule.objMain.gvActiveView.FocusedRowHandle, "OWNERID"), RIGHT.CREATEVERSION, Nothing, Nothing) Then
                        If strAryPath(1).ToLower.EndsWith(".pdf") Then
                            Call clsFile.CheckOut(True)
                            If blnCheckoutScan Then
                                blnMrgChkOut = True
                                Dim strfrmpath As String
                                strfladrs_pdf_temp = getXml("CheckoutPath")
                                strfrmpath = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Path")
                                ' Unlike the split handler, the checkout folder and the file name
                                ' are joined with a backslash.
                                strfladrs_pdf = strfladrs_pdf_temp + "\" + strAryPath(1)
                                System.IO.File.SetAttributes(strfladrs_pdf, System.IO.FileAttributes.Normal)

                                If AxVSPDFEditmain.Load(strfladrs_pdf, "") <> 0 Then open_pswdDFile()

                                If blnpswd_notGiven Then
                                    blnpswd_notGiven = False
                                    AxVSPDFEditmain.New()
                                    Call clsFile.UndoCheckOut()
                                    Exit Sub
                                End If
                                blnpswd_notGiven = False
                                If fMerge.ShowDialog = Windows.Forms.DialogResult.OK Then
                                    ' strmergepswd is reset before the merge source is checked. It
                                    ' is only filled in when the source needs a password.
                                    strmergepswd = ""
                                    WaitCursor()
                                    If Not AxVSPDFEditmain.IsPasswordOK(fMerge.strfladrs, "") Then
                                        open_pswdDFile_merge(fMerge.strfladrs)
                                        ' A result of "#1" from the merge password prompt abandons
                                        ' the merge: the editor is cleared, the checkout is undone
                                        ' and A193 is shown.
                                        If strmergepswd = "#1" Then
                                            strmergepswd = ""
                                            AxVSPDFEditmain.New()
                                            clsFile.UndoCheckOut()
                                            XtraMessageBox.Show(Me, Message("A193"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                            Exit Sub
                                        End If
                                    End If
                                    ' RdgPgRng index 1 uses the typed range. Any other index uses
                                    ' the range the dialog prepared in strPgRng.
                                    If fMerge.RdgPgRng.SelectedIndex = 1 Then
                                        strPgrngOnPath = fMerge.txtPgRng.Text
                                    Else
                                        strPgrngOnPath = fMerge.strPgRng
                                    End If
                                    ' Positions 0 to 3 map to before, after, at end and at
                                    ' beginning. Any other index inserts nothing, but the file is
                                    ' still saved and checked in.
                                    If fMerge.radgrpPos.SelectedIndex = 0 Then
                                        AxVSPDFEditmain.insertPagesFromPDF(fMerge.strfladrs, strmergepswd, strPgrngOnPath, TxVSPDFInsertPagesPosition.vspdInsertBefore)
                                    ElseIf fMerge.radgrpPos.SelectedIndex = 1 Then
                                        AxVSPDFEditmain.insertPagesFromPDF(fMerge.strfladrs, strmergepswd, strPgrngOnPath, TxVSPDFInsertPagesPosition.vspdInsertAfter)
                                    ElseIf fMerge.radgrpPos.SelectedIndex = 2 Then
                                        AxVSPDFEditmain.insertPagesFromPDF(fMerge.strfladrs, strmergepswd, strPgrngOnPath, TxVSPDFInsertPagesPosition.vspdInsertAtEnd)
                                    ElseIf fMerge.radgrpPos.SelectedIndex = 3 Then
                                        AxVSPDFEditmain.insertPagesFromPDF(fMerge.strfladrs, strmergepswd, strPgrngOnPath, TxVSPDFInsertPagesPosition.vspdInsertAtBeginning)
                                    End If
                                    ' The merged document is saved over the checked-out copy and
                                    ' released before check-in.
                                    AxVSPDFEditmain.SaveEx(strfladrs_pdf, TxVSPDFSaveMode.vspdModePreserve)
                                    AxVSPDFEditmain.New()
                                    Dim dtmerge As New DataTable
                                    Dim dcmerge(4) As DataColumn
                                    dcmerge(0) = New DataColumn("Name", Type.GetType("System.String"))
                                    dcmerge(1) = New DataColumn("Path", Type.GetType("System.String"))
                                    dcmerge(2) = New DataColumn("ID", Type.GetType("System.String"))
                                    dcmerge(3) = New DataColumn("Size", Type.GetType("System.Double"))
                                    dtmerge.Columns.AddRange(dcmerge)
                                    Dim drmerge As DataRow = dtmerge.NewRow()
                                    drmerge("Name") = IO.Path.GetFileName(strfladrs_pdf)
                                    drmerge("ID") = IO.Path.GetFileName(strfrmpath)
                                    strIDPath = MainModule.GetPath(drmerge("ID"), "N").Split(CType(">", Char))
                                    drmerge("Path") = strIDPath(0)
                                    drmerge("Size") = objDB.cmdExecuteScalar("select filesize from container where fileid='" & Convert.ToString(drmerge("ID")).Replace("'", "''") & "'", False)
                                    ' The flag is cleared before CheckIn, so a failure from this
                                    ' point on does not also undo the checkout.
                                    blnMrgChkOut = False
                                    ' The append check-in is called without a data row and with an
                                    ' empty ID.
                                    Call clsFile.CheckIn(False, True, Nothing, clsFile.OpenMode.Append, "")
                                Else
                                    AxVSPDFEditmain.New()
                                    Call clsFile.UndoCheckOut()
                                End If
                            End If
                        End If
                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                    End If
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
            ' As in the split handler, the checkout is undone only while it has not yet been
            ' passed to CheckIn.
            If blnMrgChkOut Then
                AxVSPDFEditmain.New()
                Call clsFile.UndoCheckOut()
            End If
        Finally
            If fMerge IsNot Nothing Then fMerge.Dispose()
            DefaultCursorSB()
            AxVSPDFEditmain.New()
        End Try
    End Sub
End Class
End Namespace
