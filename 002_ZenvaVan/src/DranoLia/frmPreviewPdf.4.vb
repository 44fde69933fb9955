' Implements the toolbar commands for this previewer: counter-clockwise rotation, first, previous
' and next page, actual size and fit to page. PDF documents are passed to the AxVSPDFEditViewer
' control's own rotate, zoom and navigate calls. TIFF pages are loaded as EZTwain DIB handles and
' turned into managed images. Other images are read with System.Drawing. The handlers share form
' state: ext picks the path, icntr and ipgcnt give the current page and page count, and introtate
' holds the quarter-turn count. blnFitWidth and blnFitScreen hold the zoom mode, pbxPrevWd and
' pbxPrevHt the usable area, and newwd and newht the displayed size.
Imports DevExpress.XtraEditors
Imports System.Threading
Imports DevExpress.XtraPrinting
Imports FirebirdSql.Data.FirebirdClient


Namespace DranoLia
Partial Public Class frmPreviewPdf
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Turns the preview a quarter turn counter-clockwise, then redraws it in the current zoom
    ''' mode. Fit width, fit screen, or neither: the last keeps the on-screen size with its width
    ''' and height swapped.
    ''' </summary>
    Private Sub tbtnAntiRotate_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnAntiRotate.ItemClick

        Dim g As Graphics
        Dim lHt As Double, lWd As Double
        Dim iHt, iwd As Integer
        Dim hDC As System.IntPtr
        Dim img As Image
        Dim lWd1 As Integer
        Dim brush As SolidBrush
        Dim hDC2 As IntPtr
        Dim bHandle1 As IntPtr
        Dim icon1 As Icon
        Dim ratio2 As Double
        Dim ratio1 As Double
        Try
            ' The PDF viewer rotates its own page, so none of the bitmap work below runs for PDFs.
            If ext.ToLower = ".pdf" Then
                AxVSPDFEditViewer.rotatePage(False)
                Return
            End If

            ' With nothing displayed there is nothing to rotate.
            If pbxpreview.Image Is Nothing Then Return
            Me.Panel1.AutoScroll = True

            ' introtate counts clockwise quarter turns from the original, 0 to 3, so going back
            ' one step wraps 0 to 3. Starting from 0, one click gives 3, which is drawn as
            ' Rotate270FlipNone, that is 90 degrees counter-clockwise.
            If introtate > 0 Then
                introtate -= 1
            ElseIf introtate = 0 Then
                introtate = 3
            End If

            If ext = ".pdf" Then
                objmain.AxVSPDFEditmain.printer.printWhat = VSPDFEditorX.TxVSPDFPrintWhat.pwCurPage
                Thread.Sleep(100)

                objmain.AxVSPDFEditmain.getPageSize(icntr, lWd, lHt)
                lWd1 = CInt(lWd * 96 / 72)
                iwd = CInt(lHt * 96 / 72)
re_print:
                Me.img = New Bitmap(lWd1, iwd)
                g = Graphics.FromImage(Me.img)
                brush = New SolidBrush(Color.White)
                g.FillRectangle(brush, New Rectangle(0, 0, lWd1, iwd))


                Application.DoEvents()
                hDC = g.GetHdc()

                Try
                    hDC2 = hDC
                Catch ex As Exception
                    GoTo re_print
                End Try

                objmain.AxVSPDFEditmain.paintPageToDc(hDC2, 1, 0, 0, 1, 0, 0, icntr)

                g.ReleaseHdc(hDC)
                img = Me.img

                If introtate = 0 Then
                    img.RotateFlip(RotateFlipType.Rotate180FlipNone)
                    img.RotateFlip(RotateFlipType.Rotate180FlipNone)
                ElseIf introtate = 1 Then
                    img.RotateFlip(RotateFlipType.Rotate90FlipNone)
                ElseIf introtate = 2 Then
                    img.RotateFlip(RotateFlipType.Rotate180FlipNone)
                ElseIf introtate = 3 Then
                    img.RotateFlip(RotateFlipType.Rotate270FlipNone)
                End If


            ElseIf ext.ToLower = ".tif" Or ext.ToLower = ".tiff" Then
                ' For TIFF, EZTwain rotates the native DIB of page icntr by introtate quarter
                ' turns. The rotated result is then turned into a GDI bitmap.
                If introtate > 0 Then
                    Dim hDib As IntPtr
                    Dim hRot As IntPtr
                    ' getimage returns a handle this method now owns and must free with DIB_Free.
                    hDib = getimage()
                    hRot = EZTwain.DIB_Rotate90(hDib, introtate)
                    bHandle1 = EZTwain.DIB_ToDibSection(hRot)
                    ' FromHbitmap builds a managed GDI+ image from the bitmap, so the two DIBs and
                    ' the GDI handle are released right after.
                    img = System.Drawing.Image.FromHbitmap(bHandle1)
                    EZTwain.DIB_Free(hDib)
                    EZTwain.DIB_Free(hRot)
                    DeleteObject(bHandle1)
                ElseIf introtate = 0 Then
                    Dim bmp As IntPtr
                    bmp = getimage()
                    bHandle1 = EZTwain.DIB_ToDibSection(bmp)
                    img = System.Drawing.Image.FromHbitmap(bHandle1)
                    EZTwain.DIB_Free(bmp)
                    DeleteObject(bHandle1)
                End If
            Else
                If ext.ToLower = ".ico" Then
                    icon1 = New Icon(strfladrs)
                    img = icon1.ToBitmap
                    img.Dispose()
                    icon1.Dispose()
                End If
                ' Copying into a new Bitmap lets the Using block dispose the file-backed image,
                ' which releases the lock Image.FromFile keeps on the file.
                Using fileImg As Image = Image.FromFile(strfladrs)
                    img = New Bitmap(fileImg)
                End Using
                ' Maps the quarter-turn count to RotateFlip. At 0 the two 180-degree turns cancel,
                ' leaving the image unrotated.
                If introtate = 0 Then
                    img.RotateFlip(RotateFlipType.Rotate180FlipNone)
                    img.RotateFlip(RotateFlipType.Rotate180FlipNone)
                ElseIf introtate = 1 Then
                    img.RotateFlip(RotateFlipType.Rotate90FlipNone)
                ElseIf introtate = 2 Then
                    img.RotateFlip(RotateFlipType.Rotate180FlipNone)
                ElseIf introtate = 3 Then
                    img.RotateFlip(RotateFlipType.Rotate270FlipNone)
                End If

            End If
            ' Fit width scales an image wider than the area to exactly pbxPrevWd, keeping its
            ' aspect. Both branches work out to height = pbxPrevWd * H / W. Example: a 1700x2200
            ' image with pbxPrevWd 850 gives ratio 1.294 and iHt 1100.
            If blnFitWidth = True Then
                If img.Width > pbxPrevWd Then
                    If img.Height > img.Width Then
                        ratio = img.Height / img.Width
                        lWd = pbxPrevWd
                        iHt = lWd * ratio

                    Else
                        ratio = img.Width / img.Height
                        lWd = pbxPrevWd
                        iHt = lWd / ratio
                    End If
                    ' The picture box gets a narrower extra margin (12) when the scaled height
                    ' exceeds the area and a wider one (30) when it fits. Its height grows to iHt
                    ' + 10 only when that is taller than the default area plus 30.
                    If iHt > pbxPrevHt Then
                        pbxpreview.Width = pbxPrevWd + 12
                    Else
                        pbxpreview.Width = pbxPrevWd + 30
                    End If
                    If iHt >= (pbxPrevHt + 30) Then
                        pbxpreview.Height = iHt + 10
                    Else
                        pbxpreview.Height = pbxPrevHt + 30
                    End If


                    ' The thumbnail is a new image at the scaled size, so the full-size source can
                    ' be disposed at once.
                    pbxpreview.Image = img.GetThumbnailImage(lWd, iHt, AddressOf Thumbnailabort, IntPtr.Zero)
                    img.Dispose()

                Else
                    ' An image already narrower than the area is shown at its own size. Its
                    ' dimensions are recorded in newwd and newht.
                    pbxpreview.Image = img
                    newwd = img.Width
                    newht = img.Height
                    If img.Height > pbxPrevHt + 18 Then
                        pbxpreview.Width = pbxPrevWd + 12
                    Else
                        pbxpreview.Width = pbxPrevWd + 30
                    End If

                    If img.Height < pbxPrevHt + 30 Then
                        pbxpreview.Height = pbxPrevHt + 30
                    Else
                        pbxpreview.Height = img.Height + 10
                    End If

                    pbxpreview.Width = pbxPrevWd + 30
                End If


            ElseIf blnFitScreen = True Then
                ' Fit screen bounds the long side by the area first, then shrinks both sides again
                ' if the other side still overflows. Example: a 1000x1200 image in an 600x800 area
                ' gives newht 800 and newwd 666.7. That is over 600, so ratio2 1.111 brings it to
                ' 600x720.
                If img.Height > img.Width Then
                    If img.Height > pbxPrevHt Then
                        newht = pbxPrevHt
                    Else
                        newht = img.Height
                    End If

                    ratio = img.Height / img.Width

                    newwd = newht / ratio
                    If newwd > pbxPrevWd Then
                        ratio2 = newwd / pbxPrevWd
                        newwd = pbxPrevWd
                        newht = newht / ratio2
                    End If
                Else
                    If img.Width > pbxPrevWd Then
                        newwd = pbxPrevWd
                    Else
                        newwd = img.Width
                    End If

                    ratio = img.Width / img.Height

                    newht = newwd / ratio
                    If newht > pbxPrevHt Then
                        ratio1 = newht / pbxPrevHt
                        newht = pbxPrevHt
                        newwd = newwd / ratio1
                    End If
                End If
                ' The box is reset to the default area plus margin before set_Picturebox_size
                ' runs, and the thumbnail is built from newwd and newht.
                pbxpreview.Width = pbxPrevWd + 30
                pbxpreview.Height = pbxPrevHt + 30
                set_Picturebox_size()
                pbxpreview.Image = img.GetThumbnailImage(newwd, newht, AddressOf Thumbnailabort, IntPtr.Zero)
                img.Dispose()
            Else
                ' With no fit mode the new thumbnail takes the displayed image's height as its
                ' width and its width as its height. The zoom level stays the same while the sides
                ' swap as a quarter turn requires.
                iwd = pbxpreview.Image.Width
                lWd = pbxpreview.Image.Height
                pbxpreview.Image = img.GetThumbnailImage(lWd, iwd, AddressOf Thumbnailabort, IntPtr.Zero)
                img.Dispose()
                newwd = pbxpreview.Image.Width
                newht = pbxpreview.Image.Height
                ' The picture box grows past the default area only when the swapped size needs it,
                ' so Panel1's auto-scroll can reach the rest.
                If newwd > pbxPrevWd + 30 Then
                    pbxpreview.Width = newwd + 10
                Else
                    pbxpreview.Width = pbxPrevWd + 30
                End If

                If newht > pbxPrevHt + 30 Then
                    pbxpreview.Height = newht + 10
                Else
                    pbxpreview.Height = pbxPrevHt + 30
                End If
            End If

            pbxpreview.Refresh()

            Me.Focus()
        Catch ex As Exception
            ' Every handler in this form logs the full exception and shows it only when Show_Error
            ' is set, so a failed command leaves the preview as it was.
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Jumps to the first page and clears any rotation. A fit mode is always left active: fit
    ''' screen, unless fit width is on.
    ''' </summary>
    Private Sub tbtnFirstPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFirstPg.ItemClick
        Try
            ' Page numbering differs by format: the PDF viewer counts pages from 1, while EZTwain
            ' and the image path count from 0.
            If ext.ToLower = ".pdf" Then
                icntr = 1
            Else
                icntr = 0
            End If
            introtate = 0
            If blnFitWidth = False Then blnFitScreen = True
            If ext.ToLower = ".pdf" Then
                If blnFitWidth Then
                    AxVSPDFEditViewer.ViewerTool = VSPDFEditorX.TxVSViewerTool.vtPanZoom
                    AxVSPDFEditViewer.ZoomMode = VSPDFEditorX.TxVSZoomMode.zmFitWidth
                Else
                    AxVSPDFEditViewer.ViewerTool = VSPDFEditorX.TxVSViewerTool.vtPanZoom
                    AxVSPDFEditViewer.ZoomMode = VSPDFEditorX.TxVSZoomMode.zmFitPage
                End If

                AxVSPDFEditViewer.navigate(VSPDFEditorX.TxVSPDFPageNavigation.pnGotoFirstPage)

                ' Next and Last are disabled only when the first page is also the last, as in a
                ' one-page PDF. Prev and First are disabled because icntr is 1.
                If icntr = ipgcnt Then
                    tbtnNextPg.Enabled = False
                    tbtnLastPg.Enabled = False
                Else
                    tbtnNextPg.Enabled = True
                    tbtnLastPg.Enabled = True
                End If
                If icntr = 1 Then
                    tbtnPrevPg.Enabled = False
                    tbtnFirstPg.Enabled = False
                Else
                    tbtnPrevPg.Enabled = True
                    tbtnFirstPg.Enabled = True
                End If


            Else
                ' Non-PDF pages are redrawn by show_preview from the reset icntr and introtate.
                show_preview()

                pbxpreview.Refresh()
            End If
            Me.Focus()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub tbtnPrevPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPrevPg.ItemClick
        Try
            Prev_pg()
            Me.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Steps back one page, resetting rotation and restoring a fit mode the same way as the
    ''' first-page handler.
    ''' </summary>
    Private Sub Prev_pg()
        Try
            ' A single-page document has nowhere to go, so the call is a no-op.
            If ipgcnt = 1 Then Exit Sub
            If ext.ToLower = ".pdf" Then
                ' For PDFs the new page must stay at 1 or above. Example: icntr 2 of 5 becomes 1,
                ' which disables Prev and First and enables Next and Last.
                If icntr - 1 < ipgcnt And icntr - 1 >= 1 Then
                    icntr = icntr - 1
                    introtate = 0
                    If blnFitWidth = False Then blnFitScreen = True
                    If blnFitWidth Then
                        AxVSPDFEditViewer.ViewerTool = VSPDFEditorX.TxVSViewerTool.vtPanZoom
                        AxVSPDFEditViewer.ZoomMode = VSPDFEditorX.TxVSZoomMode.zmFitWidth
                    Else
                        AxVSPDFEditViewer.ViewerTool = VSPDFEditorX.TxVSViewerTool.vtPanZoom
                        AxVSPDFEditViewer.ZoomMode = VSPDFEditorX.TxVSZoomMode.zmFitPage
                    End If

                    AxVSPDFEditViewer.navigate(VSPDFEditorX.TxVSPDFPageNavigation.pnGotoPrevPage)
                    If icntr = ipgcnt Then
                        tbtnNextPg.Enabled = False
                        tbtnLastPg.Enabled = False
                    Else
                        tbtnNextPg.Enabled = True
                        tbtnLastPg.Enabled = True
                    End If
                    If icntr = 1 Then
                        tbtnPrevPg.Enabled = False
                        tbtnFirstPg.Enabled = False
                    Else
                        tbtnPrevPg.Enabled = True
                        tbtnFirstPg.Enabled = True
                    End If
                    Exit Sub
                End If

            Else
                ' Zero-based pages allow stepping down to index 0. At icntr 0 nothing changes.
                If icntr - 1 < ipgcnt And icntr - 1 >= 0 Then
                    icntr = icntr - 1
                    introtate = 0
                    If blnFitWidth = False Then blnFitScreen = True
                    show_preview()
                    pbxpreview.Refresh()
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub tbtnNextPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnNextPg.ItemClick
        Try
            Next_pg()
            Me.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Steps forward one page, with the same rotation reset and fit-mode rule as Prev_pg.
    ''' </summary>
    Private Sub Next_pg()
        Try
            If ipgcnt = 1 Then Exit Sub
            If ext.ToLower = ".pdf" Then
                ' PDF pages run 1 to ipgcnt, so the last allowed target is ipgcnt itself. Reaching
                ' it disables Next and Last.
                If icntr + 1 <= ipgcnt And icntr + 1 >= 1 Then
                    icntr = icntr + 1
                    introtate = 0
                    If blnFitWidth = False Then blnFitScreen = True
                    If blnFitWidth Then
                        AxVSPDFEditViewer.ViewerTool = VSPDFEditorX.TxVSViewerTool.vtPanZoom
                        AxVSPDFEditViewer.ZoomMode = VSPDFEditorX.TxVSZoomMode.zmFitWidth
                    Else
                        AxVSPDFEditViewer.ViewerTool = VSPDFEditorX.TxVSViewerTool.vtPanZoom
                        AxVSPDFEditViewer.ZoomMode = VSPDFEditorX.TxVSZoomMode.zmFitPage
                    End If

                    AxVSPDFEditViewer.navigate(VSPDFEditorX.TxVSPDFPageNavigation.pnGotoNextPage)
                    If icntr = ipgcnt Then
                        tbtnNextPg.Enabled = False
                        tbtnLastPg.Enabled = False
                    Else
                        tbtnNextPg.Enabled = True
                        tbtnLastPg.Enabled = True
                    End If
                    If icntr = 1 Then
                        tbtnPrevPg.Enabled = False
                        tbtnFirstPg.Enabled = False
                    Else
                        tbtnPrevPg.Enabled = True
                        tbtnFirstPg.Enabled = True
                    End If
                    Exit Sub
                End If
            Else
                ' Zero-based pages end at ipgcnt - 1. Example: with 3 pages, icntr 1 moves to 2,
                ' but at icntr 2 the test 3 < 3 fails and nothing happens.
                If icntr + 1 < ipgcnt And icntr + 1 >= 0 Then
                    icntr = icntr + 1
                    introtate = 0
                    If blnFitWidth = False Then blnFitScreen = True
                    show_preview()
                    pbxpreview.Refresh()
                End If
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads page icntr of the file at strfladrs as an EZTwain DIB handle and also keeps it in
    ''' Hdib1. When icntr is out of range or loading throws, the function falls through and returns
    ''' IntPtr.Zero. Callers free the returned handle with DIB_Free.
    ''' </summary>
    Private Function getimage() As IntPtr

        Try
            ' Valid zero-based indexes run from 0 to ipgcnt - 1.
            If icntr < ipgcnt And icntr >= 0 Then
                EZTwain.DIB_SelectPageToLoad(icntr)
                Hdib1 = EZTwain.DIB_LoadFromFilename(strfladrs)
                Return Hdib1

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try

    End Function


    ''' <summary>
    ''' Shows the page at 100 percent and clears both fit flags, so later rotations and page changes
    ''' keep the unscaled layout.
    ''' </summary>
    Private Sub tbtnActualSize_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnActualSize.ItemClick

        Try
            If ext.ToLower <> ".pdf" Then
                If pbxpreview.Image Is Nothing Then Exit Sub
            End If


            If ext.ToLower = ".pdf" Then

                ' The PDF viewer handles 100 percent zoom itself. No picture box sizing is needed.
                AxVSPDFEditViewer.ZoomMode = VSPDFEditorX.TxVSZoomMode.zm100
                blnFitScreen = False
                blnFitWidth = False
                Me.Focus()
            Else


                If ext.ToLower = ".tif" Or ext.ToLower = ".tiff" Then
                    tbtnZoomIn.Enabled = True
                    ' Loads page icntr straight from EZTwain. Unlike the rotate and fit handlers,
                    ' this path does not go through getimage, and rotation is applied afterwards
                    ' by RotateFlip.
                    EZTwain.DIB_SelectPageToLoad(icntr)
                    Dim hDib As IntPtr
                    hDib = EZTwain.DIB_LoadFromFilename(strfladrs)
                    Dim sHmem As IntPtr
                    sHmem = EZTwain.DIB_ToDibSection(hDib)
                    img = System.Drawing.Image.FromHbitmap(sHmem)
                    EZTwain.DIB_Free(hDib)
                    DeleteObject(sHmem)

                Else
                    If ext.ToLower = ".ico" Then
                        Dim ic As Icon = New Icon(strfladrs)
                        img = ic.ToBitmap
                    End If
                    img = Image.FromFile(strfladrs)
                End If

                ' Reapplies the current quarter-turn count so actual size keeps the rotation
                ' chosen earlier.
                If introtate = 0 Then
                    img.RotateFlip(RotateFlipType.Rotate180FlipNone)
                    img.RotateFlip(RotateFlipType.Rotate180FlipNone)
                ElseIf introtate = 1 Then
                    img.RotateFlip(RotateFlipType.Rotate90FlipNone)
                ElseIf introtate = 2 Then
                    img.RotateFlip(RotateFlipType.Rotate180FlipNone)
                ElseIf introtate = 3 Then
                    img.RotateFlip(RotateFlipType.Rotate270FlipNone)
                End If


                ' The box is sized to the image plus 10 but never below the default area plus 30.
                ' Panel1 scrolls when the image is larger.
                pbxpreview.Height = img.Height + 10
                pbxpreview.Width = img.Width + 10
                newht = img.Height
                newwd = img.Width
                If img.Height < pbxPrevHt + 30 Then
                    pbxpreview.Height = pbxPrevHt + 30
                End If
                If img.Width < pbxPrevWd + 30 Then
                    pbxpreview.Width = pbxPrevWd + 30
                End If
                ' Docking is turned off so the explicit Width and Height set above take effect
                ' inside the scrolling panel.
                pbxpreview.Dock = DockStyle.None

                Me.Panel1.AutoScroll = True
                pbxpreview.Image = img
                blnFitScreen = False
                blnFitWidth = False
                OptimizeMemory()
                Me.Focus()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try


    End Sub


    ''' <summary>
    ''' Scales the current page to fit the whole panel, keeping aspect ratio and rotation, and
    ''' switches the mode to fit screen.
    ''' </summary>
    Private Sub tbtFitPage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtFitPage.ItemClick

        ' These locals hide the form's newht and newwd fields. Results are copied back through Me
        ' before the method ends.
        Dim newht, newwd As Integer
        Dim img As Image
        Dim Hmem, sHmem As IntPtr
        Dim ic As Icon
        Dim r, r1 As Double
        Try
            If ext.ToLower <> ".pdf" Then
                If pbxpreview.Image Is Nothing Then Exit Sub
            End If
            tbtnZoomIn.Enabled = True
            ' The usable area comes from the panel here: a 900x700 panel gives a 896x696 box, so
            ' pbxPrevWd is 866 and pbxPrevHt is 666. Other handlers reuse these values.
            pbxpreview.Height = Panel1.Height - 4
            pbxpreview.Width = Panel1.Width - 4
            pbxPrevHt = pbxpreview.Height - 30
            pbxPrevWd = pbxpreview.Width - 30
            If ext.ToLower = ".pdf" Then
                AxVSPDFEditViewer.ZoomMode = VSPDFEditorX.TxVSZoomMode.zmFitPage
                blnFitScreen = True
                blnFitWidth = False
                OptimizeMemory()
                Me.Focus()
            Else

                If ext.ToLower = ".tif" Or ext.ToLower = ".tiff" Then
                    ' TIFF pages are rotated as native DIBs when introtate is non-zero, then
                    ' copied into a managed image and the native handles freed.
                    If introtate > 0 Then
                        Hmem = getimage()
                        Dim hRot As IntPtr = EZTwain.DIB_Rotate90(Hmem, introtate)
                        Dim bHandle2 As IntPtr = EZTwain.DIB_ToDibSection(hRot)
                        img = System.Drawing.Image.FromHbitmap(bHandle2)
                        EZTwain.DIB_Free(Hmem)
                        EZTwain.DIB_Free(hRot)
                        DeleteObject(bHandle2)
                    ElseIf introtate = 0 Then
                        sHmem = getimage()
                        Dim bHandle As IntPtr = EZTwain.DIB_ToDibSection(sHmem)
                        img = System.Drawing.Image.FromHbitmap(bHandle)
                        EZTwain.DIB_Free(sHmem)
                        DeleteObject(bHandle)
                    End If

                Else
                    If ext.ToLower = ".ico" Then
                        ic = New Icon(strfladrs)
                        img = ic.ToBitmap
                    End If
                    img = Image.FromFile(strfladrs)

                    If introtate = 0 Then
                        img.RotateFlip(RotateFlipType.Rotate180FlipNone)
                        img.RotateFlip(RotateFlipType.Rotate180FlipNone)
                    ElseIf introtate = 1 Then
                        img.RotateFlip(RotateFlipType.Rotate90FlipNone)
                    ElseIf introtate = 2 Then
                        img.RotateFlip(RotateFlipType.Rotate180FlipNone)
                    ElseIf introtate = 3 Then
                        img.RotateFlip(RotateFlipType.Rotate270FlipNone)
                    End If

                End If
                ' Scaling happens only when either side reaches the area. Assigning the Double
                ' quotients to the Integer locals rounds them. Example: 2000x1000 in 866x666 gives
                ' newwd 866, ratio 2, newht 433, which fits without the second shrink.
                If img.Height >= pbxPrevHt Or img.Width >= pbxPrevWd Then
                    If pbxpreview.Image.Height > pbxpreview.Image.Width Then
                        If img.Height > pbxPrevHt Then
                            newht = pbxPrevHt
                        Else
                            newht = img.Height
                        End If
                        ratio = img.Height / img.Width
                        newwd = newht / ratio
                        If newwd > pbxPrevWd Then
                            r = newwd / pbxPrevWd
                            newwd = pbxPrevWd
                            newht = newht / r
                        End If
                    Else
                        If img.Width > pbxPrevWd Then
                            newwd = pbxPrevWd
                        Else
                            newwd = img.Width
                        End If
                        ratio = img.Width / img.Height
                        newht = newwd / ratio
                        If newht > pbxPrevHt Then
                            r1 = newht / pbxPrevHt
                            newht = pbxPrevHt
                            newwd = newwd / r1
                        End If
                    End If

                    ' Publishes the displayed size to the form fields used by the other zoom and
                    ' rotate paths.
                    Me.newwd = newwd
                    Me.newht = newht
                    pbxpreview.Height = pbxPrevHt + 30
                    pbxpreview.Width = pbxPrevWd + 30
                    pbxpreview.Image = img.GetThumbnailImage(newwd, newht, AddressOf Thumbnailabort, IntPtr.Zero)
                Else
                    ' An image smaller than the area in both directions is shown unscaled inside
                    ' the default-sized box.
                    pbxpreview.Image = img
                    pbxpreview.Height = pbxPrevHt + 30
                    pbxpreview.Width = pbxPrevWd + 30
                    Me.newwd = img.Width
                    Me.newht = img.Height
                End If


                ' Marks fit screen as active so page changes and rotations keep fitting the page.
                blnFitScreen = True
                blnFitWidth = False

                OptimizeMemory()
                Me.Focus()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
