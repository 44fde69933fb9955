' Handlers and helpers for a PDF editor form that wraps the AxVSPDFEdit1 control:
' password-protected opening, page insertion and sizing, image export, print options, object
' grouping and ordering, page navigation, and check-in of the edited file. They share form-level
' state such as strfladrs (the local file path), strFullParentIDPath or strFullParentIDPathLnk
' (chosen by blnIsLink), objpdf (the current object) and objMain, whose folder tree and active
' grid view are updated after check-in. CheckInFromPDF saves pending edits, captures the page
' count and builds a thumbnail before handing a one-row DataTable to clsFile.CheckIn. It then
' closes the form and refreshes the matching grid rows. Every handler logs exceptions through
' WriteLog and shows them in a message box only when show_error is True.
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports GalbeRio

Namespace ZenvaVan

Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

#Region "File open in password protected PDF"
    ''' <summary>
    ''' Prompts for a password and retries the load. On a wrong password it shows message A211 and
    ''' calls itself again, so each failed attempt adds one nested call and a fresh frmPdfPswd
    ''' assigned to objfrmpswd. Cancelling the dialog ends the chain and sets blnpswd to False.
    ''' </summary>
    Private Sub open_pswdDFile()
        Try
            objfrmpswd = New frmPdfPswd
            If objfrmpswd.ShowDialog() = DialogResult.OK Then
                ' The entered password is trimmed before use. Any result other than errNone is
                ' treated as a failed load.
                If AxVSPDFEdit1.Load(strfladrs, objfrmpswd.Textbox1.Text.Trim) <> VSPDFEditorX.TxVSPDFErrorCode.errNone Then
                    XtraMessageBox.Show(Message("A211"), strDVTitleClient, MessageBoxButtons.OK)
                    open_pswdDFile()
                End If
            Else
                blnpswd = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Inserts a page and sizes it in PDF points, at 72 per inch, from the inch values the
    ''' page-size dialog supplies. objpage is disposed in Finally whether the dialog was accepted,
    ''' cancelled or threw.
    ''' </summary>
    Private Sub btnAddPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAddPg.ItemClick, tbtnNewPage.ItemClick
        Dim wdth As Double
        Dim ht As Double
        Dim objpage As New frmPdfPageSize
        Try
            ' Resets the viewer tool before the modal dialog opens.
            setViewTool_None()
            If objpage.ShowDialog = DialogResult.OK Then
                ' Index 0 selects a preset from cmbpapersize and index 1 uses the custom spin
                ' values. If neither group index or no listed combo index is selected, wdth and ht
                ' stay 0 and are passed on as 0.
                If objpage.grpPagesize.SelectedIndex = 0 Then

                    Select Case objpage.cmbpapersize.SelectedIndex
                        ' Preset pairs are width by height in inches. For example, the first entry
                        ' gives 8.5 × 72 = 612 by 11 × 72 = 792 points, and index 4 gives 595.44
                        ' by 841.68.
                        Case 0
                            wdth = 8.5
                            ht = 11
                        Case 1
                            wdth = 8.5
                            ht = 14
                        Case 2
                            wdth = 11
                            ht = 17
                        Case 3
                            wdth = 7.5
                            ht = 10
                        Case 4
                            wdth = 8.27
                            ht = 11.69
                        Case 5
                            wdth = 7.17
                            ht = 10.12
                        Case 6
                            wdth = 5.83
                            ht = 8.27
                        Case 7
                            wdth = 17
                            ht = 22
                    End Select
                ElseIf objpage.grpPagesize.SelectedIndex = 1 Then
                    wdth = objpage.spnwd.EditValue
                    ht = objpage.spnht.EditValue
                End If
                ' The page is inserted at the current page position. The size is then applied to
                ' whatever page is current after the insert.
                AxVSPDFEdit1.insertPage(AxVSPDFEdit1.CurrentPage, False)
                AxVSPDFEdit1.setPageSize(AxVSPDFEdit1.CurrentPage, wdth * 72, ht * 72)
                ' The status bar reads like "Page: 3 / 10", using the current page and the new
                ' total.
                bstStPageno.EditValue = "Page: " + String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            objpage.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the toolbar, the menu and the popup delete items. It calls ClearSelection on the
    ''' control and hides the property panel at once, without animation.
    ''' </summary>
    Private Sub btndeleteobj_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btndeleteobj.ItemClick, tbtndeleteobj.ItemClick, popupDelete.ItemClick
        Try
            AxVSPDFEdit1.ClearSelection()
            dcpnlProperty.HideImmediately()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnpaning_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnpaning.ItemClick
        Try
            AxVSPDFEdit1.ViewerTool = VSPDFEditorX.TxVSViewerTool.tvtHandTool
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' With nothing selected, file-level properties are loaded and the panel is set to auto-hide.
    ''' With a selection, the panel appears only when objpdf matches one of the listed object
    ''' interfaces. Any other object type exits without changing the panel.
    ''' </summary>
    Private Sub btnProp_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnprop1.ItemClick, popupProp.ItemClick, btnObjProp.ItemClick
        Try
            If AxVSPDFEdit1.getSelectionObject Is Nothing Then
                Call FillFileProperties(False)
                dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
                Exit Sub
            End If
            ' The type tests are made on objpdf, not on the value returned by getSelectionObject.
            ' The empty branches mean that a match simply falls through to showing the panel.
            If TypeOf objpdf Is VSPDFEditorX.IVSPDFTextObj Then
            ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFRectangleObj Then
            ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFEllipseObj Then
            ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFHighlightAnnotationObj Then
            ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFTextAnnotationObj Then
            ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFEllipseObj Then
            ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFImageObj Then
            ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFStampAnnotationObj Then
            ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFPathObj Then
            Else
                Exit Sub
            End If
            dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Clears blnNavigation as soon as the page-number editor in the status bar opens for input.
    ''' </summary>
    Private Sub bstStPageno_ShowingEditor(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemCancelEventArgs) Handles bstStPageno.ShowingEditor
        Try
            blnNavigation = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Exports the current page as an image. The control first writes the page as a BMP into a temp
    ''' subfolder. That file is reloaded into a Bitmap and re-saved in the format chosen from the
    ''' save dialog's extension.
    ''' </summary>
    Private Sub btnexprtJPG_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnexprtJPG.ItemClick, tbtnExportJpg.ItemClick
        Dim objsav As New SaveFileDialog
        Try
            objsav.Filter = "JPEG Files(*.jpg)|*.jpg|Bitmap(*.bmp)|*.bmp|Png Files(*.png)|*.png|Icon Files(*.ico)|*.ico|Gif Files(*.gif)|*.gif|Tiff Files(*.tiff)|*.tiff"
            objsav.DefaultExt = "Jpg"
            If objsav.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim objbmp As System.Drawing.Bitmap
                ' The extension is upper-cased so that ".png" and ".PNG" match alike. Extensions
                ' not listed, such as ".jpeg" or ".tif", fall through to JPEG.
                Dim strExt As String = Path.GetExtension(objsav.FileName).ToUpper
                Dim Format As System.Drawing.Imaging.ImageFormat
                If strExt = ".JPG" Then
                    Format = System.Drawing.Imaging.ImageFormat.Jpeg
                ElseIf strExt = ".PNG" Then
                    Format = System.Drawing.Imaging.ImageFormat.Png
                ElseIf strExt = ".ICO" Then
                    Format = System.Drawing.Imaging.ImageFormat.Icon
                ElseIf strExt = ".GIF" Then
                    Format = System.Drawing.Imaging.ImageFormat.Gif
                ElseIf strExt = ".BMP" Then
                    Format = System.Drawing.Imaging.ImageFormat.Bmp
                ElseIf strExt = ".TIFF" Then
                    Format = System.Drawing.Imaging.ImageFormat.Tiff
                Else
                    Format = System.Drawing.Imaging.ImageFormat.Jpeg
                End If

                ' check for temp folder
                If (Not System.IO.Directory.Exists(System.IO.Path.GetTempPath & "\Melranex")) Then
                    System.IO.Directory.CreateDirectory(System.IO.Path.GetTempPath & "\Melranex")
                    Application.DoEvents()
                End If
                ' Each export reuses the same temp file name, PDFExp.bmp, so it is overwritten
                ' every time.
                AxVSPDFEdit1.savePageAsBitmap(System.IO.Path.GetTempPath & "\Melranex\PDFExp.bmp")
                Application.DoEvents()
                objbmp = New System.Drawing.Bitmap(System.IO.Path.GetTempPath & "\Melranex\PDFExp.bmp")
                Try
                    objbmp.Save(objsav.FileName, Format)
                    Application.DoEvents()
                Finally
                    ' Disposing the Bitmap in an inner Finally releases its lock on the temp BMP
                    ' even when the save fails.
                    objbmp.Dispose()
                End Try
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            objsav.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Shared handler for both check-in buttons. All of the work is in CheckInFromPDF.
    ''' </summary>
    Private Sub tbtnCheckin_Click(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCheck_In.ItemClick, tbtnCheck_In.ItemClick
        Try
            CheckInFromPDF()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Clears the check-out marks in the main grid for this file's row. It acts only when the grid
    ''' shows the file's folder, or a search tab, so that rows of other folders are not touched.
    ''' </summary>
    Private Sub Undocheckouticon()
        Try
            Dim fdrid As String
            Dim currnode As String
            ' Tree nodes whose tag starts with "DR" carry the folder ID in column 1. Other nodes
            ' carry it in the tag itself.
            If objMain.trvExplorer.FocusedNode.Tag.ToString.StartsWith("DR") Then
                currnode = objMain.trvExplorer.FocusedNode(1)
            Else
                currnode = objMain.trvExplorer.FocusedNode.Tag
            End If
            If blnIsLink Then
                ' Takes the ten characters just before the last backslash as the folder ID. For
                ' example, "C:\Data\F000000001\doc.pdf" gives "F000000001". A path with fewer than
                ' ten characters before its last backslash makes Substring throw, and the outer
                ' Catch logs it.
                fdrid = strFullParentIDPathLnk.Substring(strFullParentIDPathLnk.LastIndexOf("\") - 10, 10)
            Else
                fdrid = strFullParentIDPath.Substring(strFullParentIDPath.LastIndexOf("\") - 10, 10)
            End If
            If currnode = fdrid OrElse objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                For i As Integer = 0 To objMain.gvActiveView.RowCount - 1
                    Dim strDir As String = (objMain.gvActiveView.GetRowCellValue(i, ("Path"))).ToString
                    Dim strVer As String = (objMain.gvActiveView.GetRowCellValue(i, ("Path"))).ToString
                    ' Rows whose Path does not match jump past the update via Continue For. A
                    ' matching row jumps to iconchk.
                    If blnIsLink = False AndAlso strDir = strFullParentIDPath Then GoTo iconchk
                    If blnIsLink AndAlso strVer = strFullParentIDPathLnk Then GoTo iconchk
                    Continue For
iconchk:
                    objMain.gvActiveView.SetRowCellValue(i, "Check Out", DBNull.Value)
                    objMain.gvActiveView.SetRowCellValue(i, "Out By", "") ' change icon
                    If blnIsLink Then
                        ' The icon index comes from the file's extension with state 0. The last
                        ' argument tells GetIconIDX whether this is a link.
                        objMain.gvActiveView.SetRowCellValue(i, "Icon", GetIconIDX(Path.GetExtension(strfladrs), 0, True))
                    Else
                        objMain.gvActiveView.SetRowCellValue(i, "Icon", GetIconIDX(Path.GetExtension(strfladrs), 0, False))
                    End If
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks the edited file back in and refreshes the main window to match. The order matters
    ''' here: save pending edits, capture the page count, call New on the control, build the
    ''' thumbnail, then check in. The form closes before the grid rows are updated.
    ''' </summary>
    Private Sub CheckInFromPDF()
        Try
            Dim dt As New DataTable
            ' One row is built with Name, Path, ID, Size and OCR for clsFile.CheckIn. The ID is
            ' the last segment of strFullParentIDPath.
            Dim arrData(4) As DataColumn
            arrData(0) = New DataColumn("Name", Type.GetType("System.String"))
            arrData(1) = New DataColumn("Path", Type.GetType("System.String"))
            arrData(2) = New DataColumn("ID", Type.GetType("System.String"))
            arrData(3) = New DataColumn("Size", Type.GetType("System.Double"))
            arrData(4) = New DataColumn("OCR", Type.GetType("System.Double"))
            dt.Columns.AddRange(arrData)
            Dim drRow As DataRow = dt.NewRow
            drRow("Name") = Path.GetFileName(strfladrs)
            drRow("ID") = Path.GetFileName(strFullParentIDPath)
            ' Only the part of GetPath's result before the first ">" is kept as Path.
            Dim arrPath() As String = GetPath(drRow("ID"), "N").Split(">"c)
            drRow("Path") = (arrPath(0))
            drRow("OCR") = OCR.ReOCR
            ' Single quotes in the ID are doubled so the value stays inside the SQL string
            ' literal. The stored file size from the container table fills Size.
            drRow("Size") = objDB.cmdExecuteScalar("select filesize from container where fileid='" & drRow("ID").ToString.Replace("'", "''") & "'", False)

            ' The file is saved only when the control reports changes. An unchanged document is
            ' checked in as it already is on disk.
            If AxVSPDFEdit1.Changed Then AxVSPDFEdit1.SaveEx(strfladrs, VSPDFEditorX.TxVSPDFSaveMode.VSPDFSaveDefault)
            ' The page count is taken before New() is called on the control. This captured value
            ' later fills PageCount and decides whether the next-page button is enabled.
            Dim Newpaage As Integer = AxVSPDFEdit1.pageCount
            AxVSPDFEdit1.New()
            Dim strThumb() As Byte
            ' Password-protected files get no thumbnail, so strThumb stays Nothing for them.
            If blnPswdProt = False Then
                strThumb = CreateThumbnail(strfladrs, WT, HT, Newpaage, 1)
            Else
                strThumb = Nothing
            End If
            Dim strFldr As String
            If objMain.trvExplorer.FocusedNode.Tag.ToString.StartsWith("DR") Then
                strFldr = objMain.trvExplorer.FocusedNode(1)
            Else
                strFldr = objMain.trvExplorer.FocusedNode.Tag
            End If

            ' When the focused tree folder is not the file's own folder, EditHashTable is called
            ' for the focused node's path name before check-in.
            If strFldr <> strFullParentIDPath.Substring(strFullParentIDPath.LastIndexOf("\") - 10, 10) Then EditHashTable(Path.GetFileName(objMain.trvExplorer.FocusedNode("Path")), True)
            If objMain.Visible Then
                objMain.Focus()
            End If
            Dim strFolder As String
            If blnIsLink Then
                strFolder = strFullParentIDPathLnk.Substring(strFullParentIDPathLnk.LastIndexOf("\") - 10, 10)
            Else
                strFolder = strFullParentIDPath.Substring(strFullParentIDPath.LastIndexOf("\") - 10, 10)
            End If

            Dim blnVersion As Boolean
            ' blnVersion is passed ByRef, and CheckIn fills it in. Nothing below runs unless
            ' CheckIn returns True.
            If clsFile.CheckIn(True, blnVersion, drRow, clsFile.OpenMode.other, "") Then
                ' The flag is set before Close so that code running while the form closes can tell
                ' this close came from a check-in.
                IsCloseByCheckIn = True
                Me.Close()
                ' The rest of the method only refreshes objMain's grid, and
                ' clsFile.blnCheckinClose skips all of it.
                If clsFile.blnCheckinClose Then Exit Sub
                If strFldr = strFolder OrElse objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                    For i As Integer = 0 To objMain.gvActiveView.RowCount - 1
                        ' list view
                        Dim strDir As String = (objMain.gvActiveView.GetRowCellValue(i, ("Path"))).ToString
                        Dim strVer As String = (objMain.gvActiveView.GetRowCellValue(i, ("Path"))).ToString
                        ' The same match-or-skip pattern as in Undocheckouticon picks out this
                        ' file's row. blnIsLink selects which path is compared.
                        If blnIsLink = False AndAlso strDir = strFullParentIDPath Then GoTo v

                        If blnIsLink AndAlso strVer = strFullParentIDPathLnk Then GoTo v
                        Continue For
v:
                        objMain.gvActiveView.SetRowCellValue(i, "Thumbnail", strThumb)
                        ' The profile pane and the next-page button are refreshed only for the
                        ' focused row. Next page is enabled only when the file has more than one
                        ' page.
                        If objMain.gvActiveView.FocusedRowHandle = i Then
                            ShowProfile(Path.GetFileName(strFullParentIDPath))
                            If Newpaage > 1 Then
                                objMain.cmdNextPg.Enabled = True
                            Else
                                objMain.cmdNextPg.Enabled = False
                            End If

                        End If
                        ' A DBNull thumbnail cell falls back to a large icon for the file's
                        ' extension. Otherwise the thumbnail bytes are decoded through a
                        ' MemoryStream into the Picture cell.
                        If objMain.gvActiveView.GetRowCellValue(i, "Thumbnail") Is DBNull.Value Then
                            objMain.gvActiveView.SetRowCellValue(i, "Picture", getLargeIcon(Path.GetExtension(objMain.gvActiveView.GetRowCellValue(i, "Name"))))
                        Else
                            Dim ms As New MemoryStream(strThumb)
                            Dim img As Image = New Bitmap(ms)
                            objMain.gvActiveView.SetRowCellValue(i, "Picture", img)
                        End If
                        ' When CheckIn reports that a version was created, the check-out columns
                        ' and the icon are left as they were.
                        If blnVersion = False Then
                            objMain.gvActiveView.SetRowCellValue(i, "Check Out", DBNull.Value)
                            objMain.gvActiveView.SetRowCellValue(i, "Out By", "") ' change icon
                            If blnIsLink Then
                                objMain.gvActiveView.SetRowCellValue(i, "Icon", GetIconIDX(Path.GetExtension(strfladrs), 0, True))
                            Else
                                objMain.gvActiveView.SetRowCellValue(i, "Icon", GetIconIDX(Path.GetExtension(strfladrs), 0, False))
                            End If
                        End If

                        objMain.gvActiveView.SetRowCellValue(i, "Modified Date", GetServerDateTime)
                        objMain.gvActiveView.SetRowCellValue(i, "Accessed Date", GetServerDateTime)

                        objMain.gvActiveView.SetRowCellValue(i, "PageCount", Newpaage)


                        ' The size is read again from the container table for each matching row,
                        ' this time by the row's own ID.
                        Dim fs As Double = objDB.cmdExecuteScalar("Select FileSize from container where fileid ='" & Convert.ToString(objMain.gvActiveView.GetRowCellValue(i, "ID")).Replace("'", "''") & "'", False)
                        ' CInt rounds to even, so 1536 bytes gives 2 KB and 2560 bytes gives 2 KB.
                        ' Anything under 512 bytes rounds to "0 KB" and is raised to "1 KB".
                        Dim strSize As String = CInt(fs / 1024).ToString & " KB"
                        If strSize = "0 KB" Then
                            strSize = "1 KB"
                        End If
                        objMain.gvActiveView.SetRowCellValue(i, "Display Size", strSize.ToString)
                        objMain.gvActiveView.SetRowCellValue(i, "Size", fs.ToString)
                        If blnCreateVersion Then
                            ' A blank or single-space Version becomes 2. Any other value is parsed
                            ' as a number and incremented, so "3" becomes 4.
                            If objMain.gvActiveView.GetRowCellValue(i, objMain.gvActiveView.Columns("Version")).ToString = " " Or _
                               objMain.gvActiveView.GetRowCellValue(i, objMain.gvActiveView.Columns("Version")).ToString = "" Then
                                objMain.gvActiveView.SetRowCellValue(i, "Version", 2)
                            Else
                                objMain.gvActiveView.SetRowCellValue(i, "Version", CDbl(objMain.gvActiveView.GetRowCellValue(i, objMain.gvActiveView.Columns("Version")).ToString) + 1)
                            End If
                        End If

                        ' TO find wheter the information section is activate or not
                        Dim ShowDetails As Boolean
                        ' The details panel counts as shown only when PnlBottom exists and is
                        ' visible.
                        If objMain.PnlBottom Is Nothing = True OrElse objMain.PnlBottom.Visible = False Then
                            ShowDetails = False
                        Else
                            ShowDetails = True
                        End If

                        ' The cached General and Version tables are dropped so that TabInformation
                        ' rebuilds the selected info tab from fresh data.
                        If ShowDetails AndAlso blnClickOnGrid Then
                            If objMain.dsInfo.Tables.Contains("General") Then
                                objMain.dsInfo.Tables.Remove("General")
                            End If
                            If objMain.dsInfo.Tables.Contains("Version") Then
                                objMain.dsInfo.Tables.Remove("Version")
                            End If
                            objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")
                        End If
                    Next
                Else
                    ' When the grid is not showing the file's folder and no search tab is active,
                    ' only the hash-table entry for the focused node is updated.
                    EditHashTable(Path.GetFileName(objMain.trvExplorer.FocusedNode("Path")), True)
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
    ''' Index 0 prints all pages and index 1 prints the current page. Any other selection leaves
    ''' printWhat as it was. blnPrintOptions stores the dialog's check box for later use.
    ''' </summary>
    Private Sub btnPrintOptions_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPrintOptions.ItemClick
        Dim objprnt As New frmpdfPrinter
        Try
            If objprnt.ShowDialog = Windows.Forms.DialogResult.OK Then
                If objprnt.rgpPrint.SelectedIndex = 0 Then
                    AxVSPDFEdit1.printer.printWhat = VSPDFEditorX.TxVSPDFPrintWhat.pwAllPages
                ElseIf objprnt.rgpPrint.SelectedIndex = 1 Then
                    AxVSPDFEdit1.printer.printWhat = VSPDFEditorX.TxVSPDFPrintWhat.pwCurrentPage
                End If

                blnPrintOptions = objprnt.chkPrint.Checked
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' The dialog is disposed whether it was accepted, cancelled or threw.
            objprnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the viewer tool to the same value, 257, that the snapshot handler uses, but leaves
    ''' blnCamera unchanged.
    ''' </summary>
    Private Sub btnGraphic_Select_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            AxVSPDFEdit1.ViewerTool = 257
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#Region "Camera operation"

    Private Sub tbtnsnapshot_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSnapshot.ItemClick, tbtnsnapshot.ItemClick
        Try
            ' blnCamera is set before the tool switch, so the camera state is already on when the
            ' tool value changes.
            blnCamera = True
            AxVSPDFEdit1.ViewerTool = 257
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

    Private Sub btnGrpSelection_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnGroup.ItemClick, btnGrpSelection.ItemClick
        Try
            ' Grouping requires objpdf to be set. The grouping itself acts on the control's
            ' current selection.
            If Not objpdf Is Nothing Then
                AxVSPDFEdit1.GroupSelection()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnuUnGrpSelection_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnUnGroup.ItemClick, btnuUnGrpSelection.ItemClick
        Try
            If Not objpdf Is Nothing Then
                AxVSPDFEdit1.UnGroupSelection()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Both ordering handlers check objpdf but act on getSelectionObject. If objpdf is set while
    ''' nothing is selected, the call fails and the Catch logs it.
    ''' </summary>
    Private Sub tbtnFront_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnBringFront.ItemClick, tbtnFront.ItemClick
        Try
            If Not objpdf Is Nothing Then
                AxVSPDFEdit1.getSelectionObject.BringToFront()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub tbtnsendback_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSendBack.ItemClick, tbtnsendback.ItemClick
        Try
            If Not objpdf Is Nothing Then
                AxVSPDFEdit1.getSelectionObject.SendToBack()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmPdfEditor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' A new go-to dialog, sized to the current page count, is created only when blnfrmGoto is
    ''' False. Otherwise the existing objfrmPdfGoto is shown again as it is.
    ''' </summary>
    Private Sub btnGotoPage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnGotoPage.ItemClick
        Try
            If blnfrmGoto = False Then
                objfrmPdfGoto = New FrmPDFGoTo(AxVSPDFEdit1.pageCount)
            End If
            If objfrmPdfGoto.ShowDialog() = DialogResult.OK Then
                ' The spin editor's value is assigned straight to CurrentPage.
                AxVSPDFEdit1.CurrentPage = objfrmPdfGoto.spnpgno.EditValue
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class

End Namespace
