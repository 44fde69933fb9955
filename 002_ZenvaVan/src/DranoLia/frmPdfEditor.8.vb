' Drives the embedded PDF editor control for the edit commands: inserting pages from another PDF,
' extracting pages to a temporary file and passing it to the import dialog, dumping text to
' Notepad, adding sized blank pages, clearing the selection, switching viewer tools, showing
' properties and saving a page as a bitmap. The handlers share form-level fields instead of return
' values. The merge password prompt writes its answer into strmergepswd, which the merge handler
' reads right after the call. The selection fields, such as objpdf, are read by the properties
' handler and cleared by the delete handler. Every handler logs exceptions with WriteLog and shows
' them only when Show_Error is set.
Imports VSPDFEditorX
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.DialogResult
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing
Imports DevExpress.XtraEditors
Imports DevExpress.Utils

Namespace DranoLia
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variable Declarations"

    ''''   for merging
    Private Function open_pswdDFile_merge(ByVal strflnm As String) As String

        ' The function never returns a value; its result is the shared strmergepswd field, which
        ' holds the accepted password, or "#1" when the prompt is cancelled. A wrong password
        ' shows A211 and prompts again, so the loop ends only on a correct password or a cancel.
        Try
            ' The dialog exists already only when the edited file itself asked for a password.
            If objfrmpswd Is Nothing Then objfrmpswd = New frmPdfPswd
            ' Cleared so that text typed for the edited file or an earlier attempt is not offered
            ' again.
            objfrmpswd.Textbox1.Text = ""
            If objfrmpswd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The trimmed text is both tested and stored, so a password with leading or
                ' trailing spaces can never be entered.
                If Not AxVSPDFEdit1.IsPasswordOK(strflnm, objfrmpswd.Textbox1.Text.Trim) Then
                    XtraMessageBox.Show(Message("A211"), strDVTitle, MessageBoxButtons.OK)

                    ' Each wrong attempt adds one nested call. The innermost call sets
                    ' strmergepswd, and the outer calls have nothing left to do after returning.
                    open_pswdDFile_merge(strflnm)

                Else
                    strmergepswd = objfrmpswd.Textbox1.Text.Trim
                End If
            Else
                ' "#1" is a marker, not a password. btnMerge_ItemClick checks for it and resets
                ' the field to empty before giving up.
                strmergepswd = "#1"
            End If


        Catch ex As Exception

            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Function

#End Region

#Region "Merging Files"

    ''' <summary>
    ''' Shared by the menu and toolbar buttons. The flow is: choose a file and options in
    ''' frmPdfMerge, prompt for a password if the file needs one, pick the page range, then insert
    ''' at the position chosen in radgrpPos.
    ''' </summary>
    Private Sub btnMerge_ItemClick(ByVal sender As System.Object, _
        ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnMerge.ItemClick, tbtnMerge.ItemClick
        Dim FileDialog As frmPdfMerge
        Dim strfladrs As String, strpgrng As String

        Dim strpgcnt As String = ""
        strpgrng = "0-"
        Try
            FileDialog = New frmPdfMerge
            blnpswd = False
            If FileDialog.ShowDialog() = DialogResult.OK Then
                ' Reset so that an unprotected file is inserted with an empty password rather than
                ' one left over from an earlier merge.
                strmergepswd = ""
                strfladrs = FileDialog.strfladrs   '''   filename

                ' If the empty password opens the file, it is not protected, so no prompt appears
                ' and strmergepswd stays empty.
                If AxVSPDFEdit1.IsPasswordOK(strfladrs, "") = False Then

                    open_pswdDFile_merge(strfladrs)
                    ' After a cancelled prompt, nothing is inserted. The Finally block still
                    ' disposes the dialog.
                    If strmergepswd = "#1" Then
                        strmergepswd = ""
                        XtraMessageBox.Show(Me, Message("A193"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                End If

                ' Index 1 means the user typed the range, and that text goes to insertPagesFromPDF
                ' as entered. Otherwise the range the dialog built in strPgRng is used.
                If FileDialog.RdgPgRng.SelectedIndex = 1 Then
                    strpgrng = FileDialog.txtPgRng.Text

                Else
                    strpgrng = FileDialog.strPgRng   ''''   page range to be merged

                End If
                ' Index to position: 0 after the current page, 1 after the start, 2 at the end, 3
                ' before the middle, 4 before the start, 5 before the end. Any other index inserts
                ' nothing, but the status text below is still refreshed.
                If FileDialog.radgrpPos.SelectedIndex = 0 Then
                    AxVSPDFEdit1.insertPagesFromPDF(strfladrs, strmergepswd, strpgrng, TxVSPDFInsertPagesPosition.VSPDFInsertPagesAfterCurrent)
                ElseIf FileDialog.radgrpPos.SelectedIndex = 1 Then
                    AxVSPDFEdit1.insertPagesFromPDF(strfladrs, strmergepswd, strpgrng, TxVSPDFInsertPagesPosition.VSPDFInsertPagesAfterStart)
                ElseIf FileDialog.radgrpPos.SelectedIndex = 2 Then
                    AxVSPDFEdit1.insertPagesFromPDF(strfladrs, strmergepswd, strpgrng, TxVSPDFInsertPagesPosition.VSPDFInsertPagesAtEnd)
                ElseIf FileDialog.radgrpPos.SelectedIndex = 3 Then
                    AxVSPDFEdit1.insertPagesFromPDF(strfladrs, strmergepswd, strpgrng, TxVSPDFInsertPagesPosition.VSPDFInsertPagesBeforeMiddle)
                ElseIf FileDialog.radgrpPos.SelectedIndex = 4 Then
                    AxVSPDFEdit1.insertPagesFromPDF(strfladrs, strmergepswd, strpgrng, TxVSPDFInsertPagesPosition.VSPDFInsertPagesBeforeStart)
                ElseIf FileDialog.radgrpPos.SelectedIndex = 5 Then
                    AxVSPDFEdit1.insertPagesFromPDF(strfladrs, strmergepswd, strpgrng, TxVSPDFInsertPagesPosition.VSPDFInsertPagesBeforeEnd)
                End If
                ' For example, on page 3 of a 12-page document this shows "Page: 3 / 12".
                bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        Finally
            ' FileDialog is still Nothing if creating frmPdfMerge threw, hence the check before
            ' disposing.
            If FileDialog IsNot Nothing Then FileDialog.Dispose()
        End Try

    End Sub
    ''''    GET Page range is proper or not
    Private Function Chk_page_Exists(ByVal strPgRng As String)
        ' Splits a list such as "2-5,9" on commas, then breaks each item that contains "-" into
        ' its two ends. Each number must lie between 1 and pageCount. With 8 pages, "2-5,9"
        ' collects 2, 5 and 9. The value 9 is over 8, so A195 is shown and False is returned. The
        ' first bad number stops the check.
        Dim objElem As New Object()
        Dim arrPgRng As New ArrayList
        Dim arrPgNos As String()
        Dim arrpg As String()
        Dim strsplitPg As String
        Dim strspltPgNos As String
        ' An empty piece or non-numeric text makes CInt throw. There is no Catch here, so the
        ' exception reaches the calling handler's Catch, which logs it and ends the split.
        arrPgNos = strPgRng.Split(",")

        For Each strsplitPg In arrPgNos
            ' InStr returns the position of "-", and any non-zero position counts as True.
            If InStr(strsplitPg, "-") Then
                arrpg = strsplitPg.Split("-")
                For Each strspltPgNos In arrpg
                    arrPgRng.Add(strspltPgNos)
                Next
            Else
                arrPgRng.Add(strsplitPg)
            End If
        Next

        For Each objElem In arrPgRng
            If CInt(objElem.ToString) > AxVSPDFEdit1.pageCount Then
                XtraMessageBox.Show(Me, Message("A195"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            ElseIf CInt(objElem.ToString) <= 0 Then
                XtraMessageBox.Show(Me, Message("A200"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

                Return False
            End If
        Next
        Return True
    End Function
#End Region

#Region "Splitting of a pdf file "

    ''' <summary>
    ''' Validates the dialog input and extracts the pages to a file in a subfolder of the temp
    ''' folder, then opens the import dialog on that file. Only after a successful import, with
    ''' blnStatusScan set, does a split by page number remove the extracted pages from the open
    ''' document.
    ''' </summary>
    Private Sub btnSpltfl_ItemClick(ByVal sender As System.Object, _
        ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSpltfl.ItemClick, tbtnSplit.ItemClick
        ''''     split or extract the files in separate folder
        Dim strfldrnm As String
        Dim strimportfilepath As String

        Dim objfrmspltpg As New frmPdfExtract(AxVSPDFEdit1.pageCount)
        Try
            If objfrmspltpg.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' rdgSplt index 0 extracts either the current page (rgppgrng index 0, no check
                ' needed) or a typed range (rgppgrng index 1), which goes through Chk_page_Exists
                ' first.
                If objfrmspltpg.rdgSplt.SelectedIndex = 0 Then   ''''   splitting file from page range
                    If objfrmspltpg.rgppgrng.SelectedIndex = 1 Then
                        If Not Chk_page_Exists(objfrmspltpg.txtpgrng.Text.Trim) Then
                            Exit Sub
                        End If
                    End If
                ElseIf objfrmspltpg.rdgSplt.SelectedIndex = 1 Then   ''''     splitting file from page no
                    ' The split page must lie between 2 and pageCount. From there to the last page
                    ' is extracted.
                    If CInt(objfrmspltpg.spnSplit.EditValue) > AxVSPDFEdit1.pageCount Then
                        ' For example, split page 15 in a 10-page document ends here with A195,
                        ' and nothing is extracted.
                        XtraMessageBox.Show(Me, Message("A195"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Exit Sub
                    ElseIf CInt(objfrmspltpg.spnSplit.EditValue) <= 0 Then
                        XtraMessageBox.Show(Me, Message("A200"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Exit Sub
                    ElseIf CInt(objfrmspltpg.spnSplit.EditValue) = 1 Then
                        ' Splitting from page 1 would move every page, so at least one page must remain.
                        XtraMessageBox.Show(Me, Message("A214"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                End If
                ' The text of btnsave names the subfolder. GetTempPath ends with a separator, so
                ' plain concatenation forms the folder path, and CreateDirectory also creates any
                ' missing parents.
                If Not Directory.Exists(Path.GetTempPath & objfrmspltpg.btnsave.Text.Trim) Then
                    Directory.CreateDirectory(Path.GetTempPath & objfrmspltpg.btnsave.Text.Trim)

                End If
                ' strfltosave is a shared field holding the path relative to the temp folder, in
                ' the form folder\filename.
                strfltosave = objfrmspltpg.btnsave.Text.Trim & "\" & objfrmspltpg.txtFileName.Text.Trim

                strfldrnm = objfrmspltpg.strfldrnm
                strimportfilepath = Path.GetTempPath
                strimportfilepath = strimportfilepath & strfltosave
                Dim strpglst As String
                If objfrmspltpg.rdgSplt.SelectedIndex = 0 Then    ''''   splitting file from page range
                    If objfrmspltpg.rgppgrng.SelectedIndex = 0 Then
                        ' The current page number is passed as the page list, so exactly one page
                        ' is written.
                        AxVSPDFEdit1.extractPagesToFile(strimportfilepath, AxVSPDFEdit1.CurrentPage)
                    Else
                        AxVSPDFEdit1.extractPagesToFile(strimportfilepath, objfrmspltpg.txtpgrng.Text.Trim)
                    End If
                Else
                    ' For example, splitting a 10-page document at page 4 gives "4-10".
                    strpglst = objfrmspltpg.spnSplit.EditValue.ToString & "-" & AxVSPDFEdit1.pageCount   ''''selects the range from given pageno to last pageno
                    AxVSPDFEdit1.extractPagesToFile(strimportfilepath, strpglst)
                End If
                bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
                Dim arrfilestoingest As New ArrayList
                arrfilestoingest.Add(strimportfilepath)
                ' frmImport is a form-level field, and each split replaces it with a new instance
                ' bound to the folder name from the extract dialog.
                frmImport = New frmAddFileFolder(strfldrnm, False)
                frmImport.chkImportDelete.Visible = False
                ' This is the index of the last backslash in the extracted file's full path, which
                ' marks where its folder part ends.
                frmImport.intFolderPathLength = arrfilestoingest(0).ToString.LastIndexOf("\")
                frmImport.AddFileFolder(arrfilestoingest)
                frmImport.arrImpFilesFolders.AddRange(arrfilestoingest)
                frmImport.chkImportDelete.Visible = False
                blnActivate = True

                ' Emptied so that the import starts without entries from an earlier run.
                arrNotDeleted.Clear()

                If frmImport.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The document is changed or a result is reported only when the import dialog
                    ' returns OK and blnStatusScan is True afterwards.
                    If blnStatusScan Then
                        If objfrmspltpg.rdgSplt.SelectedIndex = 0 Then
                            XtraMessageBox.Show(Me, Message("A190"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Else
                            ' deletePages takes a start page and a count. With 10 pages split at
                            ' 4, the count is 10 - 4 + 1 = 7, so pages 4 to 10 are removed and
                            ' pages 1 to 3 remain. A range split only shows A190 and leaves the
                            ' document unchanged.
                            AxVSPDFEdit1.deletePages(CInt(objfrmspltpg.spnSplit.EditValue.ToString), AxVSPDFEdit1.pageCount - CInt(objfrmspltpg.spnSplit.EditValue.ToString) + 1)
                            XtraMessageBox.Show(Me, Message("A198"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

                        End If

                    End If
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        Finally
            ' This runs on every early Exit Sub as well, so the extract dialog is always disposed.
            objfrmspltpg.Dispose()

        End Try

    End Sub

#End Region

#Region "Extracting Texts from a pdf file "

    ''' <summary>
    ''' getPageText is stored in the shared strpgtext field, written to a new temporary file, and
    ''' that file is opened in Notepad.
    ''' </summary>
    Private Sub btnExtracttext_ItemClick(ByVal sender As System.Object, _
        ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExtracttext.ItemClick, tbtnextractText.ItemClick
        ''''    get all the text in the file and saves it as a txt file in temp folder
        Try
            strpgtext = AxVSPDFEdit1.getPageText

            ' Errors while writing the file or starting Notepad are always shown with MsgBox. They
            ' are neither logged nor subject to Show_Error.
            Try
                ''''     to open text in notepad 
                Dim strTempFile As String = Path.GetTempFileName()
                ' GetTempFileName has already created an empty file, and the StreamWriter
                ' overwrites it.
                Dim objStreamWriter As New StreamWriter(strTempFile)
                objStreamWriter.Write(strpgtext)
                objStreamWriter.Close()
                ' Notepad is started without waiting for it, and the temporary file is left in
                ' place afterwards.
                Dim oProcess As System.Diagnostics.Process = _
                 System.Diagnostics.Process.Start("notepad.exe", strTempFile)
            Catch ex As Exception
                MsgBox(ex.ToString)

            End Try

        Catch ex As Exception

            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If


        End Try

    End Sub

    Private Sub btnclose_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnclose.Click
        ''''   close file properties panel on the form
        Try
            ' This hides the same panel that btnProp_ItemClick toggles.
            pnlproperty.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub

#End Region

#Region " Open PDF File (supports Protected Word or PDF file too)"
    ''' <summary>
    ''' Prompts for the password of the file in the form-level strfladrs field and loads that file
    ''' into the control. objfrmpswd must already exist, because it is not created here. The result
    ''' of Load decides whether the prompt repeats through a recursive call.
    ''' </summary>
    Private Sub open_pswdDFile()

        Try
            ' If objfrmpswd is Nothing, the resulting exception is caught and logged, and no
            ' prompt appears.
            If objfrmpswd.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' Load a document from a file - document is MODIFIABLE
                If AxVSPDFEdit1.Load(strfladrs, objfrmpswd.Textbox1.Text.Trim) Then
                    XtraMessageBox.Show(Message("A211"), strDVTitle, MessageBoxButtons.OK)

                    open_pswdDFile()
                    Exit Sub
                End If
            Else
                ' A cancel clears blnpswd and leaves the control without the file loaded here.
                blnpswd = False
                Exit Sub
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub

#End Region

#Region "Add Page to the file"

    ''' <summary>
    ''' The page size is taken in inches, from a preset or from custom spin edits, and converted to
    ''' points at 72 per inch.
    ''' </summary>
    Private Sub btnAddPg_ItemClick(ByVal sender As System.Object, _
        ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAddPg.ItemClick, tbtnNewPage.ItemClick
        Dim dblheight As Double, dblwidth As Double

        Dim objfrmpgSize As New frmPdfPageSize
        Try
            setViewTool_None()
            If objfrmpgSize.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Preset indexes 0 to 7 set width and height in inches. If neither option index
                ' matches, or the combo index is outside 0 to 7, both stay 0 and the new page is
                ' given that size.
                If objfrmpgSize.grpPagesize.SelectedIndex = 0 Then
                    Select Case objfrmpgSize.cmbpapersize.SelectedIndex
                        Case 0


                            dblwidth = 8.5
                            dblheight = 11

                        Case 1


                            dblwidth = 8.5
                            dblheight = 14
                        Case 2


                            dblwidth = 11
                            dblheight = 17
                        Case 3


                            dblwidth = 7.5
                            dblheight = 10
                        Case 4


                            dblwidth = 8.27
                            dblheight = 11.69
                        Case 5


                            dblwidth = 7.17
                            dblheight = 10.12
                        Case 6

                            dblwidth = 5.83
                            dblheight = 8.27

                        Case 7
                            dblwidth = 17
                            dblheight = 22

                    End Select
                ElseIf objfrmpgSize.grpPagesize.SelectedIndex = 1 Then
                    ' EditValue is an Object converted implicitly to Double, so an empty value
                    ' makes the conversion throw, and the Catch below handles it.
                    dblwidth = objfrmpgSize.spnwd.EditValue
                    dblheight = objfrmpgSize.spnht.EditValue

                End If
                ' The size is applied to whichever page is current after the insert, so these two
                ' calls must stay in this order.
                AxVSPDFEdit1.insertPage(AxVSPDFEdit1.CurrentPage, False)
                ' For example, 8.27 by 11.69 inches becomes 595.44 by 841.68 points.
                AxVSPDFEdit1.setPageSize(AxVSPDFEdit1.CurrentPage, dblwidth * 72, dblheight * 72)
                bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            End If
        Catch ex As Exception

            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If


        Finally
            objfrmpgSize.Dispose()
        End Try

    End Sub

#End Region

#Region "Delete Object"
    Private Sub btndeleteobj_ItemClick(ByVal sender As System.Object, _
        ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btndeleteobj.ItemClick, tbtndeleteobj.ItemClick
        ''''    deletes the selected object and clears the seletion
        Try
            ' The selection is cleared and the shared object fields are set to Nothing. After
            ' this, the type tests in btnProp_ItemClick no longer match, and the property panel is
            ' hidden.
            AxVSPDFEdit1.ClearSelection()
            objpdf = Nothing
            objbrush = Nothing
            objann = Nothing
            objpen = Nothing
            objtxt = Nothing
            objimg = Nothing
            objstamp = Nothing
            If pnlproperty.Visible = True Then pnlproperty.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

#End Region

#Region "Paning"
    Private Sub btnpaning_ItemClick(ByVal sender As System.Object, _
        ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnpaning.ItemClick
        ''''   Sets view to pan viewtool mode
        Try
            ' This is the same property that tbtnSelectObject1_ItemClick sets to 259.
            AxVSPDFEdit1.ViewerTool = 1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If


        End Try
    End Sub

#End Region

#Region "display properties of an object"
    Private Sub btnProp_ItemClick(ByVal sender As System.Object, _
        ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnprop1.ItemClick, btnObjProp.ItemClick
        ''''    display properties of an object and file
        Try
            ' With nothing selected, the document properties form is built once, guarded by
            ' blnfrmFlProp, and later clicks show that same instance with the values captured when
            ' it was created. With a selection, pnlproperty is toggled only when the shared objpdf
            ' field is one of the listed object types.
            If AxVSPDFEdit1.getSelectionObject Is Nothing Then
                Dim strsecure As String
                Dim strprint As String
                If Not blnfrmFlProp Then
                    ' The permission flags are turned into "Yes" or "No" text. The copy permission
                    ' is passed to the properties form as strsecure.
                    If Not AxVSPDFEdit1.canPrint Then
                        strprint = "No"
                    Else
                        strprint = "Yes"
                    End If

                    If Not AxVSPDFEdit1.canCopy Then
                        strsecure = "No"
                    Else
                        strsecure = "Yes"
                    End If
                    objfrmflprop = New frmPdfFlProp(AxVSPDFEdit1.getAuthor, AxVSPDFEdit1.getCreator, AxVSPDFEdit1.getKeywords, AxVSPDFEdit1.getProducer, AxVSPDFEdit1.getSubject, AxVSPDFEdit1.getTitle, strsecure, strprint, AxVSPDFEdit1.Filename)
                    blnfrmFlProp = True
                End If
                ' Shown modeless, so it stays open beside the editor.
                objfrmflprop.Show()
                objfrmflprop.Focus()
            ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFTextObj OrElse _
            TypeOf objpdf Is VSPDFEditorX.IVSPDFRectangleObj OrElse _
            TypeOf objpdf Is VSPDFEditorX.IVSPDFEllipseObj OrElse _
            TypeOf objpdf Is VSPDFEditorX.IVSPDFHighlightAnnotationObj OrElse _
            TypeOf objpdf Is VSPDFEditorX.IVSPDFTextAnnotationObj OrElse _
            TypeOf objpdf Is VSPDFEditorX.IVSPDFEllipseObj OrElse _
             TypeOf objpdf Is VSPDFEditorX.IVSPDFImageObj OrElse _
             TypeOf objpdf Is VSPDFEditorX.IVSPDFStampAnnotationObj OrElse _
        TypeOf objpdf Is VSPDFEditorX.IVSPDFPathObj Then

                ' Each click flips the panel, so a second click on the same object hides it.
                If pnlproperty.Visible = True Then
                    pnlproperty.Visible = False
                Else
                    pnlproperty.Visible = True
                End If

            End If

        Catch ex As Exception

            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If


        End Try

    End Sub

#End Region

#Region "Selecting object in the file"
    Private Sub tbtnSelectObject1_ItemClick(ByVal sender As System.Object, _
        ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnSelectObject1.ItemClick
        ''''   sets the viewtool to select mode
        Try
            AxVSPDFEdit1.ViewerTool = 259
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If


        End Try
    End Sub

#End Region

#Region "Check Navigation"
    Private Sub bstStPageno_ShowingEditor(ByVal sender As System.Object, _
        ByVal e As DevExpress.XtraBars.ItemCancelEventArgs) Handles bstStPageno.ShowingEditor
        Try
            ' Cleared whenever the user begins editing the page number field in the status bar.
            blnNavigation = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If


        End Try
    End Sub

#End Region

#Region "Save as JPG"

    Private Sub btnexprtJPG_ItemClick(ByVal sender As System.Object, _
        ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnexprtJPG.ItemClick, tbtnExportJpg.ItemClick
        '''    saves the pgae as a bitmap
        Try
            ' Only .bmp is offered, and the Filter stays set on sfd1 for any later use of the
            ' dialog. The chosen path goes to savePageAsBitmap unchanged.
            sfd1.Filter = "BMP Files(*.bmp)|*.bmp"
            If sfd1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim strFile As String = sfd1.FileName
                AxVSPDFEdit1.savePageAsBitmap(strFile)
            End If
        Catch ex As Exception

            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If


        End Try

    End Sub


#End Region


End Class
End Namespace
