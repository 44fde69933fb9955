' Connects the form's DevExpress bar buttons to the embedded VSPDFEditorX control AxVSPDFEdit1, so
' that the control does the PDF work and the handlers only read dialogs and update the UI.
' Navigation handlers move the control's page and then rebuild the status-bar text and the enabled
' state of three parallel button sets: menu, toolbar (tbtn) and status bar (btnSt). Drawing
' handlers either select the control's ViewerTool or call one of its Create methods. The
' page-editing handlers for delete, merge and split each open a modal dialog, check page numbers
' against pageCount, call the control and then refresh the page counter. Merging shares
' strmergepswd and objfrmpswd with the password prompt, and nearly every handler logs exceptions
' and shows them only when show_error is set.
Imports System.Runtime.InteropServices
Imports DevExpress.XtraBars
Imports GalbeRio
Imports System.IO
Imports VSPDFEditorX
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors

Namespace ZenvaVan
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Shared by the menu, status-bar and toolbar Previous buttons. After stepping back, the status
    ''' text is rebuilt from the control, for example "Page: 3 / 10".
    ''' </summary>
    Private Sub btnprevpg_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnprevpg.ItemClick, btnStPrevPg.ItemClick, tbtnprevpg.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.navigate(TxVSPDFPageNavigation.pgPrior)
            blnNavigation = True
            bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            ' Landing on page 1 disables all six back and first buttons. The six forward and last
            ' buttons are re-enabled in both branches.
            If AxVSPDFEdit1.CurrentPage = 1 Then
                btnprevpg.Enabled = False
                tbtnprevpg.Enabled = False
                btnfirstpg.Enabled = False
                tbtnFirstpg.Enabled = False
                btnStPrevPg.Enabled = False
                btnStFirstPg.Enabled = False
                btnnextpg.Enabled = True
                tbtnNextpg.Enabled = True
                btnStNextPg.Enabled = True
                btnlastpg.Enabled = True
                tbtnLastpg.Enabled = True
                btnstLastPg.Enabled = True
            Else
                ' Not on page 1, so only the forward group is switched on and the back group keeps
                ' whatever state it already had.
                btnnextpg.Enabled = True
                tbtnNextpg.Enabled = True
                btnStNextPg.Enabled = True
                btnlastpg.Enabled = True
                tbtnLastpg.Enabled = True
                btnstLastPg.Enabled = True
            End If
        Catch ex As Exception
            ' Same error pattern as most handlers here: the exception is always written with
            ' WriteLog, and a message box appears only when show_error is true.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of the Previous handler. Going from page 9 to page 10 of a 10-page file makes
    ''' CurrentPage equal pageCount, so the forward group is disabled and the back group enabled.
    ''' </summary>
    Private Sub btnnextpg_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnnextpg.ItemClick, btnStNextPg.ItemClick, tbtnNextpg.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.navigate(TxVSPDFPageNavigation.pgNext)
            blnNavigation = True
            bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            If AxVSPDFEdit1.CurrentPage = AxVSPDFEdit1.pageCount Then
                btnprevpg.Enabled = True
                tbtnprevpg.Enabled = True
                btnfirstpg.Enabled = True
                tbtnFirstpg.Enabled = True
                btnStPrevPg.Enabled = True
                btnStFirstPg.Enabled = True
                btnnextpg.Enabled = False
                tbtnNextpg.Enabled = False
                btnStNextPg.Enabled = False
                btnlastpg.Enabled = False
                tbtnLastpg.Enabled = False
                btnstLastPg.Enabled = False
            Else
                ' Before the last page, only the back group is enabled and the forward buttons
                ' stay as they were.
                btnprevpg.Enabled = True
                tbtnprevpg.Enabled = True
                btnfirstpg.Enabled = True
                tbtnFirstpg.Enabled = True
                btnStPrevPg.Enabled = True
                btnStFirstPg.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Jumping to the last page sets both button groups without comparing CurrentPage, so forward
    ''' is always disabled and back always enabled afterwards.
    ''' </summary>
    Private Sub btnlastpg_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnlastpg.ItemClick, btnstLastPg.ItemClick, tbtnLastpg.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.navigate(TxVSPDFPageNavigation.pgLast)
            blnNavigation = True
            bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            btnnextpg.Enabled = False
            tbtnNextpg.Enabled = False
            btnStNextPg.Enabled = False
            btnlastpg.Enabled = False
            tbtnLastpg.Enabled = False
            btnstLastPg.Enabled = False
            btnprevpg.Enabled = True
            btnfirstpg.Enabled = True
            tbtnprevpg.Enabled = True
            tbtnFirstpg.Enabled = True
            btnStPrevPg.Enabled = True
            btnStFirstPg.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Only the status-bar Continuous toggle is released here, and the Down state of the other
    ''' toggle buttons is left unchanged.
    ''' </summary>
    Private Sub btnsingle_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnsingle.ItemClick, btnstSingle.ItemClick, tbtnSingle.ItemClick
        Try
            AxVSPDFEdit1.viewMode = TxVSViewMode.vspdfViewModeSinglePage
            btnstcontinuous.Down = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the other handlers, an error here goes straight to a message box, without WriteLog
    ''' and without the show_error check.
    ''' </summary>
    Private Sub btncontinuous_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btncontinuous.ItemClick, btnstcontinuous.ItemClick, tbtncontinuous.ItemClick
        Try
            AxVSPDFEdit1.viewMode = TxVSViewMode.vspdfViewModeContinuous
            btnstSingle.Down = False
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' The line, ellipse, rectangle, text and highlight handlers only set the control's ViewerTool.
    ''' None of them creates an object directly.
    ''' </summary>
    Private Sub btnline_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnLine.ItemClick, btnLine.ItemClick
        Try
            AxVSPDFEdit1.ViewerTool = TxVSViewerTool.vsptLine
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub


    Private Sub btnellipse_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnellipse.ItemClick, tbtnEllipse.ItemClick
        Try
            AxVSPDFEdit1.ViewerTool = TxVSViewerTool.vsptEllipse
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub btnrectangle_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnrectangle.ItemClick, tbtnRectangle.ItemClick
        Try
            AxVSPDFEdit1.ViewerTool = TxVSViewerTool.vsptRectangle
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The image, Bezier and note handlers call a Create method on the control instead of selecting
    ''' a ViewerTool.
    ''' </summary>
    Private Sub btnimage_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnimage.ItemClick, tbtnInsImg.ItemClick
        Try
            AxVSPDFEdit1.CreateImage()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub btnbezier_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnbezier.ItemClick, tbtnBezier.ItemClick
        Try
            AxVSPDFEdit1.CreateBezier()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    Private Sub btntext_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btntext.ItemClick, tbtntext.ItemClick, tbtnText1.ItemClick
        Try
            AxVSPDFEdit1.ViewerTool = TxVSViewerTool.vsptText
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    Private Sub btnannotation_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnannotation.ItemClick, tbtnnotes.ItemClick
        Try
            ' Popup windows are switched on right after the text annotation is created.
            AxVSPDFEdit1.CreateTextAnnotation()
            AxVSPDFEdit1.enablePopupWindows = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Four toolbar and menu items are bound to this one handler and all select the highlight tool.
    ''' </summary>
    Private Sub btnhigh_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnhigh.ItemClick, tbtnHighlight.ItemClick, tbtnhigh.ItemClick, tbtnhighlt.ItemClick
        Try
            AxVSPDFEdit1.ViewerTool = TxVSViewerTool.vsptHighlight

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Flow: choose what to delete in frmPdfDelete, confirm with message A192, then delete either
    ''' the current page (option 0) or a range. A deletion that would leave the document with no
    ''' pages is refused with A214.
    ''' </summary>
    Private Sub btndeletepg_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btndeletepg.ItemClick, tbtnDeletePg.ItemClick
        Dim frmobj As frmPdfDelete
        Try
            setViewTool_None()
            frmobj = New frmPdfDelete
            If frmobj.ShowDialog() = DialogResult.OK Then
                If XtraMessageBox.Show(Me, Message("A192"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    If frmobj.rdgrpDelete.SelectedIndex = 0 Then
                        ' Deleting the only page would empty the document, so it is stopped here.
                        If AxVSPDFEdit1.pageCount = 1 Then
                            XtraMessageBox.Show(Me, Message("A214"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        AxVSPDFEdit1.deletePage(AxVSPDFEdit1.CurrentPage)
                    Else
                        ' The wait cursor is restored by DefaultCursorSB in Finally, which also
                        ' runs when one of the Exit Sub guards leaves early.
                        WaitCursor()
                        ' A range deletion removes icount + 1 pages starting at spnFrom. With 10
                        ' pages and icount 9, the check 10 <= 10 refuses it, while icount 8
                        ' removes 9 pages and leaves 1.
                        If AxVSPDFEdit1.pageCount <= frmobj.icount + 1 Then
                            XtraMessageBox.Show(Me, Message("A214"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        AxVSPDFEdit1.deletePages(frmobj.spnFrom.EditValue.ToString, frmobj.icount + 1)
                    End If

                End If
                ' The counter is refreshed whenever the dialog returned OK, including when the
                ' confirmation was answered No.
                bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            frmobj.Dispose()
            DefaultCursorSB()
        End Try
    End Sub

    ''' <summary>
    ''' The password is passed back through strmergepswd, not through the return value, and "#1"
    ''' means the user cancelled. A wrong password shows A211 and the function calls itself, so the
    ''' prompt repeats until a correct password or Cancel. Each call first disposes the previous
    ''' objfrmpswd.
    ''' </summary>
    Private Function open_pswdDFile_merge(ByVal strflnm As String) As String
        Try
            If objfrmpswd IsNot Nothing Then
                objfrmpswd.Dispose()
            End If
            objfrmpswd = New frmPdfPswd
            objfrmpswd.Textbox1.Text = ""
            If objfrmpswd.ShowDialog = Windows.Forms.DialogResult.OK Then
                If AxVSPDFEdit1.IsPasswordOK(strflnm, objfrmpswd.Textbox1.Text.Trim) = False Then
                    XtraMessageBox.Show(Message("A211"), strDVTitleClient, MessageBoxButtons.OK)
                    open_pswdDFile_merge(strflnm)
                Else
                    ' Stores the trimmed text, the same text that IsPasswordOK just accepted.
                    strmergepswd = objfrmpswd.Textbox1.Text.Trim()
                End If
            Else
                ' Sentinel value that btnMerge_ItemClick checks after calling this function.
                strmergepswd = "#1"
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Flow: pick a file and options in frmPdfMerge, resolve its password if it needs one, choose
    ''' the page range and insert position, then insert the pages with insertPagesFromPDF.
    ''' </summary>
    Private Sub btnMerge_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnMerge.ItemClick, tbtnMerge.ItemClick
        Dim frmobj As frmPdfMerge
        Dim strflnm As String
        Dim strpgrnge As String
        Dim strfladr As String = ""
        ' Default range only; on the OK path it is always replaced by the dialog's range before it
        ' is used.
        strpgrnge = "0-"
        Try
            ' The dialog receives the name of the folder that holds strFullParentIDPath. For
            ' example, C:\A\B\doc.pdf gives "B".
            frmobj = New frmPdfMerge(False, System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(strFullParentIDPath)))
            blnpswd = False
            If frmobj.ShowDialog = Windows.Forms.DialogResult.OK Then
                strmergepswd = ""
                strflnm = frmobj.strfladrs
                ' An empty password is tried first, so the prompt appears only for files that need
                ' one.
                If AxVSPDFEdit1.IsPasswordOK(strflnm, "") = False Then
                    open_pswdDFile_merge(strflnm)
                    ' On cancel, the sentinel is cleared so "#1" never reaches the control, and
                    ' the merge stops after message A193.
                    If strmergepswd = "#1" Then
                        strmergepswd = ""
                        XtraMessageBox.Show(Me, Message("A193"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
                ' Index 1 uses the range typed by the user; any other choice uses the range the
                ' dialog prepared in strPgRng.
                If frmobj.RdgPgRng.SelectedIndex = 1 Then
                    strpgrnge = frmobj.txtPgRng.Text
                Else
                    strpgrnge = frmobj.strPgRng
                End If
                ' Position indexes 0 to 5 map to end, beginning, after current page, before
                ' current page, first page and last page. Any other index inserts nothing, but the
                ' counter is still refreshed.
                If frmobj.radgrpPos.SelectedIndex = 0 Then
                    AxVSPDFEdit1.insertPagesFromPDF(strflnm, strmergepswd, strpgrnge, TxVSPDFInsertPagesPosition.vspdfInsertPagesPosEnd)
                ElseIf frmobj.radgrpPos.SelectedIndex = 1 Then
                    AxVSPDFEdit1.insertPagesFromPDF(strflnm, strmergepswd, strpgrnge, TxVSPDFInsertPagesPosition.vspdfInsertPagesPosBegin)
                ElseIf frmobj.radgrpPos.SelectedIndex = 2 Then
                    AxVSPDFEdit1.insertPagesFromPDF(strflnm, strmergepswd, strpgrnge, TxVSPDFInsertPagesPosition.vspdfInsertPagesPosAfterCurrentPage)
                ElseIf frmobj.radgrpPos.SelectedIndex = 3 Then
                    AxVSPDFEdit1.insertPagesFromPDF(strflnm, strmergepswd, strpgrnge, TxVSPDFInsertPagesPosition.vspdfInsertPagesPosBeforeCurrentPage)
                ElseIf frmobj.radgrpPos.SelectedIndex = 4 Then
                    AxVSPDFEdit1.insertPagesFromPDF(strflnm, strmergepswd, strpgrnge, TxVSPDFInsertPagesPosition.vspdfInsertPagesPosFirstPage)
                ElseIf frmobj.radgrpPos.SelectedIndex = 5 Then
                    AxVSPDFEdit1.insertPagesFromPDF(strflnm, strmergepswd, strpgrnge, TxVSPDFInsertPagesPosition.vspdfInsertPagesPosLastPage)

                End If
                bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            If frmobj IsNot Nothing Then
                frmobj.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Checks a page list such as "1,3-5" by splitting it into "1", "3" and "5" and testing each
    ''' number against 1 to pageCount. The first number that fails shows A195 (too high) or A200
    ''' (zero or less) and returns False. The function has no declared type, so the Boolean comes
    ''' back as Object.
    ''' </summary>
    Private Function Chk_page_Exists(ByVal strPgRng As String)
        Dim objlist As Object
        objlist = New Object
        Dim strlist As New ArrayList
        Dim strArr() As String
        Dim strArr1() As String
        For Each obj In strPgRng.Split(",")
            ' Only the ends of a hyphen range are added to the list. Pages between two valid ends
            ' are in range anyway.
            If InStr(obj, "-") Then
                For Each obj1 In obj.Split("-")
                    strlist.Add(obj1)
                Next
            Else
                strlist.Add(obj)
            End If
        Next
        For Each objlist In strlist
            ' CInt throws on text that is not a number, such as an empty piece from "3-". That
            ' exception ends up in the caller's Catch.
            If CInt(objlist.ToString) > AxVSPDFEdit1.pageCount Then
                XtraMessageBox.Show(Me, Message("A195"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If CInt(objlist.ToString) <= 0 Then
                XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        Next
        Return True
    End Function


    ''' <summary>
    ''' rdgSplt index 0 extracts pages, either the current page or a typed range, to a new file.
    ''' Index 1 splits from a chosen page to the end, and those pages are later removed from the
    ''' open document.
    ''' </summary>
    Private Sub btnSpltfl_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnSpltfl.ItemClick, tbtnSplit.ItemClick
        Dim objfrmextract As New frmPdfExtract(AxVSPDFEdit1.pageCount)
        Dim strpgnos As String
        Dim strfladr As String
        Dim arrfl As ArrayList
        Try
            If objfrmextract.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' Only a typed range needs Chk_page_Exists; the current page always exists.
                If objfrmextract.rdgSplt.SelectedIndex = 0 AndAlso objfrmextract.rgppgrng.SelectedIndex = 1 Then
                    If Not (Chk_page_Exists(objfrmextract.txtpgrng.Text.Trim())) Then
                        Exit Sub
                    End If
                ElseIf objfrmextract.rdgSplt.SelectedIndex = 1 Then

                    ' In split mode the start page must be between 2 and pageCount. Page 1 is
                    ' rejected further down.
                    If CInt(objfrmextract.spnSplit.EditValue) > AxVSPDFEdit1.pageCount Then
                        XtraMessageBox.Show(Me, Message("A195"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If CInt(objfrmextract.spnSplit.EditValue) <= 0 Then
                        XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    ' Splitting from page 1 would move every page, so at least one page must remain.
                    If CInt(objfrmextract.spnSplit.EditValue) = 1 Then
                        XtraMessageBox.Show(Me, Message("A214"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                End If
                ' Output is written under the temp folder. With btnsave "Split" and file name
                ' "part.pdf", the file becomes <temp>\Split\part.pdf, because GetTempPath already
                ' ends with a separator.
                If Not (Directory.Exists(Path.GetTempPath & objfrmextract.btnsave.Text.Trim)) Then
                    Directory.CreateDirectory(Path.GetTempPath & objfrmextract.btnsave.Text.Trim)
                End If
                strfltosave = objfrmextract.btnsave.Text.Trim + "\" + objfrmextract.txtFileName.Text.Trim()
                Dim strfolderpath As String = objfrmextract.strfldrnm
                Dim strspltflpth As String
                strspltflpth = Path.GetTempPath()
                strspltflpth = strspltflpth + strfltosave
                If objfrmextract.rdgSplt.SelectedIndex = 0 Then
                    If objfrmextract.rgppgrng.SelectedIndex = 0 Then
                        AxVSPDFEdit1.extractPagesToFile(strspltflpth, AxVSPDFEdit1.CurrentPage)
                    Else
                        AxVSPDFEdit1.extractPagesToFile(strspltflpth, objfrmextract.txtpgrng.Text.Trim())
                    End If
                Else
                    ' For example, start 4 of 10 pages gives the range "4-10", which runs up to
                    ' the last page.
                    strpgnos = objfrmextract.spnSplit.EditValue.ToString & "-" & AxVSPDFEdit1.pageCount
                    AxVSPDFEdit1.extractPagesToFile(strspltflpth, strpgnos)
                End If
                ' The page count shown here is unchanged, because extracting copies pages and does
                ' not remove them.
                bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
                arrfl = New ArrayList
                arrfl.Add(strspltflpth)
                ' The new file is handed to the import dialog for strfolderpath. Add, remove and
                ' delete-after-import are hidden, so only this one file is offered.
                frmImport = New frmAddFileFolder(strfolderpath, False)
                frmImport.btnAdd.Visible = False
                frmImport.btnRemove.Visible = False
                frmImport.chkImportDelete.Visible = False
                ' Index of the last backslash in the file path, which equals the length of its
                ' folder part.
                frmImport.intFolderPathLength = arrfl.Item(0).ToString.LastIndexOf("\")
                frmImport.GET_PROFILE_SECTION()

                frmImport.AddFileFolder(arrfl, Nothing)

                frmImport.arrImpFilesFolders.AddRange(arrfl)
                frmImport.chkImportDelete.Visible = False
                blnActivate = True
                ' Reset before the dialog opens so the import starts with an empty list.
                arrNotDeleted.Clear()
                If frmImport.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Acts only when the import returned OK and blnStatusScan is set. Extract mode
                    ' keeps the document as it was and shows A190.
                    If blnStatusScan Then
                        If objfrmextract.rdgSplt.SelectedIndex = 0 Then
                            XtraMessageBox.Show(Me, Message("A190"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            ' Split mode removes the pages that were moved out: pageCount minus
                            ' start plus 1 pages from the start page. Start 4 of 10 removes 7
                            ' pages and leaves 3, and the document is then saved in full to
                            ' strfladrs.
                            AxVSPDFEdit1.deletePages(objfrmextract.spnSplit.EditValue.ToString, AxVSPDFEdit1.pageCount - CInt(objfrmextract.spnSplit.EditValue.ToString) + 1)
                            AxVSPDFEdit1.SaveEx(strfladrs, TxVSPDFSaveMode.vspdfSaveModeFull)
                            XtraMessageBox.Show(Me, Message("A198"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)

                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If

        Finally
            objfrmextract.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Writes the text from getPageText to a new temporary file and opens that file in Notepad.
    ''' </summary>
    Private Sub btnExtracttext_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnExtracttext.ItemClick, tbtnextractText.ItemClick
        Try
            Dim s As String
            Dim sw As System.IO.StreamWriter
            Dim fl As String
            Dim myProcess As Process
            s = AxVSPDFEdit1.getPageText()
            ' The inner Try shows write or launch errors directly. The outer Try handles
            ' getPageText failures with the usual log and show_error pattern.
            Try
                'Get a temporary file name to use.
                fl = System.IO.Path.GetTempFileName
                'Write the page text to the file.
                sw = New System.IO.StreamWriter(fl)
                ' StreamWriter uses UTF-8 by default, and Close flushes the text before Notepad
                ' opens the file.
                sw.Write(s)
                sw.Close()
                'Open the file in Notepad.
                myProcess = System.Diagnostics.Process.Start("notepad.exe", fl)
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub


End Class
End Namespace
