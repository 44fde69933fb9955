' Pushes values from the property-panel editors onto whatever object is selected in the PDF editor
' control, and also shows file properties, sets the link tool, crops pages and exports pages as
' images. The selection handlers re-read the selection into the shared objpdf field each time,
' pick the target by the object's interface type, and make their changes between beginUpdate and
' endUpdate. Failures are written with WriteLog and shown in a message box only when show_error is
' set. Page export renders every page to one temporary bitmap, re-encodes it in the chosen format,
' and for TIFF hands the per-page files to mergeTiffPages, which writes them into a single
' multi-page file.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Acts only on Enter. Math.Round with no mode rounds halves to even, so a spinner value of 2.5
    ''' becomes width 2 and 3.5 becomes 4.
    ''' </summary>
    Private Sub spnPenWd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spnPenWd.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' objpdf is shared by every handler and is overwritten here. With no selection it
                ' is Nothing and nothing is changed.
                objpdf = AxVSPDFEdit1.getSelectionObject
                If Not objpdf Is Nothing Then
                    Dim txtObj As VSPDFEditorX.VSPDFTextObj
                    Dim objpen As VSPDFEditorX.IVSPDFPenObj

                    AxVSPDFEdit1.beginUpdate()
                    ' Text objects take the width directly as strokePenWidth. Ellipse, rectangle
                    ' and path objects take it through the pen returned by getPen. Any other
                    ' selected type still gets the beginUpdate and endUpdate pair, but nothing
                    ' else changes.
                    If TypeOf objpdf Is VSPDFEditorX.VSPDFTextObj Then
                        txtObj = objpdf
                        txtObj.strokePenWidth = Math.Round(spnPenWd.EditValue, 0)
                    ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFEllipseObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFRectangleObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFPathObj Then
                        objpen = objpdf.getPen()
                        objpen.Width = Math.Round(spnPenWd.EditValue, 0)
                    End If
                    AxVSPDFEdit1.endUpdate()

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Applies the pen colour as soon as the colour editor changes. The Enter handler below does
    ''' the same work again for the same editor. Text objects get the colour as strokeColor and
    ''' shapes get it on their pen.
    ''' </summary>
    Private Sub clrpnclr_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clrpnclr.EditValueChanged
        Try
            ' The editor value goes through ColorToUInteger before reaching the control, because
            ' these colour properties are set from that converted value rather than from the
            ' editor's value itself.
            objpdf = AxVSPDFEdit1.getSelectionObject
            If Not objpdf Is Nothing Then
                Dim txtObj As VSPDFEditorX.VSPDFTextObj
                Dim objpen As VSPDFEditorX.IVSPDFPenObj

                AxVSPDFEdit1.beginUpdate()
                If TypeOf objpdf Is VSPDFEditorX.VSPDFTextObj Then
                    txtObj = objpdf
                    txtObj.strokeColor = ColorToUInteger(clrpnclr.EditValue)
                ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFEllipseObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFRectangleObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFPathObj Then
                    objpen = objpdf.getPen()
                    objpen.Color = ColorToUInteger(clrpnclr.EditValue)
                End If
                AxVSPDFEdit1.endUpdate()

            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Enter on the pen colour editor re-applies the current colour to the selection, using the
    ''' same type routing as the change handler above.
    ''' </summary>
    Private Sub clrpnclr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles clrpnclr.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                objpdf = AxVSPDFEdit1.getSelectionObject
                If Not objpdf Is Nothing Then
                    Dim objBrush As VSPDFEditorX.IVSPDFSolidBrushObj
                    Dim txtObj As VSPDFEditorX.VSPDFTextObj
                    Dim objpen As VSPDFEditorX.IVSPDFPenObj

                    AxVSPDFEdit1.beginUpdate()
                    If TypeOf objpdf Is VSPDFEditorX.VSPDFTextObj Then
                        txtObj = objpdf
                        txtObj.strokeColor = (ColorToUInteger(clrpnclr.EditValue))

                    ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFEllipseObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFRectangleObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFPathObj Then
                        objpen = objpdf.getPen()
                        objpen.Color = ColorToUInteger(clrpnclr.EditValue)
                    End If
                    AxVSPDFEdit1.endUpdate()

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' On a plain value change, only ellipse, rectangle and path objects get the fill colour,
    ''' through their brush. Text objects are left alone here; their fillColor is set only by the
    ''' Enter handler that follows.
    ''' </summary>
    Private Sub clrflclr_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clrflclr.EditValueChanged
        Try

            objpdf = AxVSPDFEdit1.getSelectionObject
            If Not objpdf Is Nothing Then
                Dim objBrush As VSPDFEditorX.IVSPDFSolidBrushObj

                AxVSPDFEdit1.beginUpdate()

                If TypeOf objpdf Is VSPDFEditorX.IVSPDFEllipseObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFRectangleObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFPathObj Then
                    objBrush = objpdf.getBrush()
                    objBrush.Color = ColorToUInteger(clrflclr.EditValue)
                End If
                AxVSPDFEdit1.endUpdate()

            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Enter on the fill colour editor sets fillColor on a text object, or the brush colour on an
    ''' ellipse, rectangle or path.
    ''' </summary>
    Private Sub clrflclr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles clrflclr.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then

                objpdf = AxVSPDFEdit1.getSelectionObject
                If Not objpdf Is Nothing Then
                    Dim objBrush As VSPDFEditorX.IVSPDFSolidBrushObj
                    Dim txtObj As VSPDFEditorX.VSPDFTextObj

                    AxVSPDFEdit1.beginUpdate()

                    If TypeOf objpdf Is VSPDFEditorX.VSPDFTextObj Then
                        txtObj = objpdf
                        txtObj.fillColor = ColorToUInteger(clrflclr.EditValue)

                    ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFEllipseObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFRectangleObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFPathObj Then
                        objBrush = objpdf.getBrush()
                        objBrush.Color = ColorToUInteger(clrflclr.EditValue)
                    End If

                    AxVSPDFEdit1.endUpdate()

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Roundness applies only when the selection is a rectangle. The value is rounded half-to-even
    ''' first, so 4.5 becomes 4.
    ''' </summary>
    Private Sub spnRoundness_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnRoundness.EditValueChanged
        Try

            objpdf = AxVSPDFEdit1.getSelectionObject
            If Not objpdf Is Nothing Then
                AxVSPDFEdit1.beginUpdate()

                If TypeOf objpdf Is VSPDFEditorX.IVSPDFRectangleObj Then
                    Dim objRect As VSPDFEditorX.IVSPDFRectangleObj
                    objRect = objpdf
                    objRect.Roundness = Math.Round(spnRoundness.EditValue, 0)
                End If
                AxVSPDFEdit1.endUpdate()

            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Enter on the roundness spinner repeats the change handler above, again for rectangles only.
    ''' </summary>
    Private Sub spnRoundness_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spnRoundness.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                objpdf = AxVSPDFEdit1.getSelectionObject
                If Not objpdf Is Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    If TypeOf objpdf Is VSPDFEditorX.IVSPDFRectangleObj Then
                        Dim objRect As VSPDFEditorX.IVSPDFRectangleObj
                        objRect = objpdf
                        objRect.Roundness = Math.Round(spnRoundness.EditValue, 0)
                    End If
                    AxVSPDFEdit1.endUpdate()

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Tag acts as a gate. When Tag is anything but 1, including Nothing, the change is not applied
    ''' and Tag is set to 1. Only later changes reach the selection, so whatever resets Tag makes
    ''' the next change a no-op.
    ''' </summary>
    Private Sub TrackBarControl1_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBarControl1.EditValueChanged
        Try
            If TrackBarControl1.Tag = 1 Then

                objpdf = AxVSPDFEdit1.getSelectionObject
                If Not objpdf Is Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    If TypeOf objpdf Is VSPDFEditorX.IVSPDFAnnotationObj Then
                        Dim objAnnotation As VSPDFEditorX.IVSPDFAnnotationObj
                        objAnnotation = objpdf
                        ' The trackbar value is assigned to Opacity unconverted. Only annotation
                        ' objects are affected.
                        objAnnotation.Opacity = TrackBarControl1.EditValue
                    End If
                    AxVSPDFEdit1.endUpdate()
                    Exit Sub
                End If
            Else
                TrackBarControl1.Tag = 1
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())

        End Try

    End Sub

    ''' <summary>
    ''' The combo's displayed text is passed as-is to IconType. The item strings are therefore the
    ''' values the control receives, and this applies only when a text annotation is selected.
    ''' </summary>
    Private Sub cmbIconType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbIconType.SelectedIndexChanged
        Try
            objpdf = AxVSPDFEdit1.getSelectionObject
            If Not objpdf Is Nothing Then
                AxVSPDFEdit1.beginUpdate()
                If TypeOf objpdf Is VSPDFEditorX.IVSPDFTextAnnotationObj Then
                    Dim objAnnotation As VSPDFEditorX.IVSPDFTextAnnotationObj
                    objAnnotation = objpdf
                    objAnnotation.IconType = cmbIconType.Text
                End If
                AxVSPDFEdit1.endUpdate()

            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())

        End Try

    End Sub

    ''' <summary>
    ''' Hides the object-specific property groups and shows the file group. When blnFill is False,
    ''' only the page height and width are refreshed; the metadata boxes keep their earlier text.
    ''' </summary>
    Private Sub FillFileProperties(ByVal blnFill As Boolean)
        Try
            grpOther.Visible = False
            grpImage.Visible = False
            grpFont.Visible = False
            grpAnnotation.Visible = False
            grpLocSize.Visible = False
            grpLink.Visible = False

            If blnFill Then
                txtauthor.Text = AxVSPDFEdit1.getAuthor()
                txtcrt.Text = AxVSPDFEdit1.getCreator()
                txtkeywrds.Text = AxVSPDFEdit1.getKeywords()
                txtprod.Text = AxVSPDFEdit1.getProducer()
                txtsub.Text = AxVSPDFEdit1.getSubject()
                txttitle.Text = AxVSPDFEdit1.getTitle()
                ' canCopy and canPrint are shown as "Yes" or "No" rather than as Boolean text.
                txtcancopy.Text = IIf(AxVSPDFEdit1.canCopy, "Yes", "No")
                txtcanPrnt.Text = IIf(AxVSPDFEdit1.canPrint, "Yes", "No")
                txtflname.Text = AxVSPDFEdit1.Filename()
            End If
            ' "#.00" always gives two decimals but suppresses a leading zero, so 612 shows as
            ' "612.00" and 0.5 as ".50".
            txtPHt.Text = Format(AxVSPDFEdit1.currentPageHeight, "#.00")
            txtPWd.Text = Format(AxVSPDFEdit1.currentPageWidth, "#.00")
            grpProperty.Visible = True
            dcpnlProperty.Text = "File Properties"

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Switches the viewer to the tool selected by this value and turns hyperlinks on.
    ''' </summary>
    Private Sub tbtnFileLink_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFileLink.ItemClick
        Try
            AxVSPDFEdit1.ViewerTool = 265
            AxVSPDFEdit1.enableHyperlinks = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Both toolbar buttons open the same crop dialog. Pages are cropped only when it returns OK,
    ''' and the margins are passed in top, left, bottom, right order along with the dialog's page
    ''' list.
    ''' </summary>
    Private Sub btnCropPage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCrop.ItemClick, btnCropPage.ItemClick
        Try
            Dim p As New frmPDFCropPages(False)
            If p.ShowDialog() = Windows.Forms.DialogResult.OK Then
                AxVSPDFEdit1.cropPages(p.strPageList, p.Topmargin, p.leftmargin, p.bottommargin, p.rightmargin)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())

        End Try
    End Sub

    Private Sub cmbLinkAction_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLinkAction.SelectedIndexChanged
    End Sub


    ''' <summary>
    ''' Exports every page as a numbered image file whose format follows the extension of the name
    ''' chosen in the save dialog.
    ''' </summary>
    Private Sub btnAllExportImage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnexprtJPGall.ItemClick, btnAllExportImage.ItemClick
        Try

            Dim im As Drawing.Imaging.ImageFormat
            Dim strFilter As Windows.Forms.SaveFileDialog
            Dim pgnum As Short
            Dim im_obj As Bitmap
            Dim strImgPaths() As String
            strFilter = New SaveFileDialog
            strFilter.Filter = "JPEG Files(*.jpg)|*.jpg|Bitmap(*.bmp)|*.bmp|Png Files(*.png)|*.png|Icon Files(*.ico)|*.ico|Gif Files(*.gif)|*.gif|Tiff Files(*.tiff)|*.tiff"
            strFilter.DefaultExt = "Jpg"
            If strFilter.ShowDialog() = DialogResult.OK Then
                Dim exportExtension As String
                ' The extension is compared in upper case, so ".png" and ".PNG" both map to PNG.
                ' Any unlisted extension, such as ".jpeg", falls back to JPEG encoding.
                exportExtension = IO.Path.GetExtension(strFilter.FileName).ToUpper
                If (exportExtension = ".JPG") Then
                    im = System.Drawing.Imaging.ImageFormat.Jpeg
                ElseIf (exportExtension = ".PNG") Then
                    im = System.Drawing.Imaging.ImageFormat.Png
                ElseIf (exportExtension = ".ICO") Then
                    im = System.Drawing.Imaging.ImageFormat.Icon
                ElseIf (exportExtension = ".GIF") Then
                    im = System.Drawing.Imaging.ImageFormat.Gif
                ElseIf (exportExtension = ".BMP") Then
                    im = System.Drawing.Imaging.ImageFormat.Bmp
                ElseIf (exportExtension = ".TIFF") Then
                    im = System.Drawing.Imaging.ImageFormat.Tiff
                    ' Called only on the TIFF path. It runs before mergeTiffPages, which reads the
                    ' tifImageCodecInfo and tifEncoderParameters fields.
                    assignEncoder()
                Else
                    im = System.Drawing.Imaging.ImageFormat.Jpeg
                End If

                If Not System.IO.Directory.Exists(IO.Path.GetTempPath & "\Melranex") Then
                    System.IO.Directory.CreateDirectory(IO.Path.GetTempPath & "\Melranex")
                    Application.DoEvents()
                End If
                MainModule.WaitCursor()
                ' Remembers the page being viewed so the Finally block can return to it after the
                ' loop moves through every page.
                Dim citi As Short = AxVSPDFEdit1.CurrentPage
                Me.Enabled = False
                MainModule.WaitDialogFrm("Exporting...", Nothing)

                AxVSPDFEdit1.beginUpdate()
                Try
                ' Pages are 1-based up to pageCount. Every page is rendered to the same temporary
                ' bitmap, which is overwritten on each pass.
                For i As Integer = 1 To AxVSPDFEdit1.pageCount
                    AxVSPDFEdit1.CurrentPage() = i
                    AxVSPDFEdit1.savePageAsBitmap(IO.Path.GetTempPath & "\Melranex\pdfExp.bmp")
                    Application.DoEvents()
                    ' A Bitmap built from a file keeps that file locked until it is disposed. That
                    ' is why it is disposed at the end of each pass, before the next
                    ' savePageAsBitmap writes the same path.
                    im_obj = New Bitmap(IO.Path.GetTempPath & "\Melranex\pdfExp.bmp")

                    If IO.Path.GetExtension(strFilter.FileName).ToUpper = ".TIFF" Then
                        ' For TIFF output each page is saved in the temp folder, TIFF-encoded
                        ' under a numbered name with the chosen extension, and collected for the
                        ' merge below.
                        im_obj.Save(IO.Path.GetTempPath & "\Melranex\" & IO.Path.GetFileNameWithoutExtension(strFilter.FileName) & i.ToString & IO.Path.GetExtension(strFilter.FileName), im)
                        ' The array grows by one slot per page, with page i at index i - 1. For
                        ' "out.tiff" and three pages, the temp folder receives out1.tiff,
                        ' out2.tiff and out3.tiff.
                        ReDim Preserve strImgPaths(i - 1)
                        strImgPaths(i - 1) = IO.Path.GetTempPath & "\Melranex\" & IO.Path.GetFileNameWithoutExtension(strFilter.FileName) & i.ToString & IO.Path.GetExtension(strFilter.FileName)
                    Else
                        ' Non-TIFF pages go beside the chosen name with the page number appended.
                        ' "scan.png" with two pages gives scan1.png and scan2.png; the chosen file
                        ' itself is never written.
                        im_obj.Save(IO.Path.GetDirectoryName(strFilter.FileName) & "\" & IO.Path.GetFileNameWithoutExtension(strFilter.FileName) & i.ToString & IO.Path.GetExtension(strFilter.FileName), im)
                    End If

                    Application.DoEvents()
                    im_obj.Dispose()
                Next
                Finally
                ' Runs even if a page fails, so the update is always closed and the viewer returns
                ' to the remembered page. Disposing an image a second time does nothing.
                If im_obj IsNot Nothing Then im_obj.Dispose()
                AxVSPDFEdit1.endUpdate()
                AxVSPDFEdit1.CurrentPage() = citi
                End Try
                ' With zero pages strImgPaths stays Nothing. Reading its Length then throws inside
                ' mergeTiffPages, which returns False, so the failure message appears.
                If IO.Path.GetExtension(strFilter.FileName).ToUpper = ".TIFF" Then
                    If Not mergeTiffPages(strImgPaths, strFilter.FileName) Then
                        MessageBox.Show("The TIFF file could not be created.")
                    End If
                End If
            End If

            strFilter.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())

        Finally
            ' Runs even when the save dialog is cancelled, so the form is re-enabled, the wait
            ' dialog closed and the cursor reset on every path.
            Me.Enabled = True
            MainModule.WaitDialogFormClose(False)
            DefaultCursorSB()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the source images into targetFile as one multi-page TIFF and returns True, or returns
    ''' False after writing the error message to the console.
    ''' </summary>
    Public Function mergeTiffPages(ByVal sourceFiles() As String, ByVal targetFile As String) As Boolean
        Dim bRet As Boolean = False
        Dim img, imgPage As System.Drawing.Image
        Dim fc As Integer
        Dim f As Integer
        Try
            ' A single page needs no merging. The file is copied over targetFile, replacing any
            ' existing file.
            If sourceFiles.Length = 1 Then
                System.IO.File.Copy(sourceFiles(0), targetFile, True)
                Return True
            End If
            fc = sourceFiles.Length
            img = System.Drawing.Image.FromFile(sourceFiles(0))
            ' The first source image becomes the container, saved with the first-page encoder
            ' parameters. Each later image is appended as a frame with SaveAdd.
            img.Save(targetFile, tifImageCodecInfo, tifEncoderParametersPage1)
            For f = 1 To fc - 1
                imgPage = System.Drawing.Image.FromFile(sourceFiles(f))
                img.SaveAdd(imgPage, tifEncoderParametersPageX)
                imgPage.Dispose()
            Next
            ' The final SaveAdd, with only the last-page parameters, finishes the multi-frame
            ' file. The container is disposed only after this call.
            img.SaveAdd(tifEncoderParametersPageLast)
            img.Dispose()
            bRet = True
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            bRet = False
        Finally
            ' Cleans up whatever a failure left open. Images that were already disposed in the Try
            ' block are unaffected.
            If imgPage IsNot Nothing Then imgPage.Dispose()
            If img IsNot Nothing Then img.Dispose()
        End Try
        Return bRet
    End Function

End Class
End Namespace
