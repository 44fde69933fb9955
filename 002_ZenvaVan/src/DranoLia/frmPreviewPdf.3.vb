' Implements zoom and rotation for the preview of the current page on this form. The toolbar
' handlers send PDF files to the AxVSPDFEditViewer control's own Zoom and rotatePage. Other files
' are re-rendered from the source each time: TIFF pages come from getimage as DIBs handled through
' EZTwain, and other image files are loaded from strfladrs and turned with RotateFlip. Each render
' applies the absolute quarter-turn count in introtate to fresh source pixels, scales the result
' with GetThumbnailImage to the shared size newwd by newht, and sizes pbxpreview inside Panel1 to
' at least pbxPrevWd+30 by pbxPrevHt+30. The two zoom buttons re-enable each other, and zoom in
' disables itself when rendering at the larger size throws.
Imports System.Management
Imports System.Drawing
Imports DevExpress.XtraEditors

Namespace DranoLia
Partial Public Class frmPreviewPdf
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Renders the current page or image at introtate and enlarges it by 1.5 while zoom in is
    ''' enabled; intz is not read here. It does nothing while pbxpreview has no image, and an
    ''' exception anywhere sends it to the recovery path in the Catch.
    ''' </summary>
    Private Function make_thumbnail_zoomIn(ByVal intz As Integer)
        Dim bm As Image
        Try
            Dim g As Graphics

            If pbxpreview.Image Is Nothing = False Then

                ' The PDF page of index icntr is painted by the editor on objMain into a new
                ' bitmap; getPageSize reports points, and 96/72 converts them to 96-dpi pixels, so
                ' a 612 by 792 page becomes 816 by 1056.
                If ext.ToLower = ".pdf" Then
                    objMain.AxVSPDFEditmain.printer.printWhat = VSPDFEditorX.TxVSPDFPrintWhat.vspwCurrentPage
                    System.Threading.Thread.Sleep(100)

                    Dim width, height As Double
                    Dim lwidth, lheight As Integer
                    Dim hdc_ As IntPtr
                    Dim newDC As IntPtr

                    objMain.AxVSPDFEditmain.getPageSize(icntr, width, height)

                    lwidth = Convert.ToInt32(width * 96 / 72)
                    lheight = Convert.ToInt32(height * 96 / 72)

Label1:             img = New Bitmap(lwidth, lheight)
                    g = Graphics.FromImage(img)

                    ' A new Bitmap starts fully transparent, so the page area is filled white
                    ' first and regions paintPageToDc leaves untouched show as white.
                    Dim eraseBrush As New SolidBrush(Color.White)
                    g.FillRectangle(eraseBrush, New Rectangle(0, 0, lwidth, lheight))
                    Application.DoEvents()

                    ' GetHdc locks the Graphics object; ReleaseHdc must follow the paint before
                    ' the bitmap is used or rotated through GDI+ again.
                    hdc_ = g.GetHdc()
                    Try
                        newDC = hdc_
                    Catch ex As Exception

                        GoTo Label1
                    End Try

                    ' Draws page icntr into the bitmap's device context.
                    objMain.AxVSPDFEditmain.paintPageToDc(newDC, 1, 0, 0, 1, 0, 0, icntr)
                    g.ReleaseHdc(hdc_)

                    bm = img
                    ' introtate counts clockwise quarter turns from the source, 0 to 3; for 0 the
                    ' two half turns cancel and leave the page as rendered, while 1, 2 and 3 give
                    ' 90, 180 and 270 degrees.
                    If introtate = 0 Then
                        bm.RotateFlip(RotateFlipType.Rotate180FlipNone) 'orgnl
                        bm.RotateFlip(RotateFlipType.Rotate180FlipNone)
                    ElseIf introtate = 1 Then
                        bm.RotateFlip(RotateFlipType.Rotate90FlipNone) '90
                    ElseIf introtate = 2 Then
                        bm.RotateFlip(RotateFlipType.Rotate180FlipNone) '180
                    ElseIf introtate = 3 Then
                        bm.RotateFlip(RotateFlipType.Rotate270FlipNone) '270
                    End If

                ElseIf ext.ToLower = ".tif" Or ext.ToLower = ".tiff" Then

                    ' TIFF pages are read through getimage as a DIB handle, and a nonzero
                    ' introtate is passed to DIB_Rotate90, which returns a separate DIB.
                    If introtate > 0 Then
                        Dim dibhand, rotator As IntPtr
                        dibhand = getimage()

                        If dibhand.Equals(IntPtr.Zero) = False Then
                            rotator = EZTwain.DIB_Rotate90(dibhand, introtate)

                            ' The DIB becomes a GDI bitmap, FromHbitmap copies it into a managed
                            ' Image, and then the GDI handle and both DIBs are released so none
                            ' outlive this call.
                            Dim hbm As IntPtr = EZTwain.DIB_ToDibSection(rotator)
                            bm = Image.FromHbitmap(hbm)
                            DeleteObject(hbm)
                            EZTwain.DIB_Free(rotator)
                            EZTwain.DIB_Free(dibhand)
                        Else
                            ' A zero handle means the page could not be read: the user sees
                            ' message A157, the preview is cleared, the caption still shows page
                            ' icntr+1 of ipgcnt, and Exit Try skips the zoom step. Later zoom
                            ' calls then do nothing until an image is set again.
                            XtraMessageBox.Show(Me, Message("A157"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            pbxpreview.Image = Nothing
                            tbstNoOfPage.Caption = "Page: " + (icntr + 1).ToString + " of " + ipgcnt.ToString
                            Me.Focus()
                            EZTwain.DIB_Free(dibhand)
                            Exit Try
                        End If
                    ElseIf introtate = 0 Then
                        Dim dibhand As IntPtr
                        dibhand = getimage()

                        If dibhand.Equals(IntPtr.Zero) = False Then
                            Dim hbm As IntPtr = EZTwain.DIB_ToDibSection(dibhand)
                            bm = Image.FromHbitmap(hbm)
                            DeleteObject(hbm)
                            EZTwain.DIB_Free(dibhand)
                        Else
                            XtraMessageBox.Show(Me, Message("A157"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            pbxpreview.Image = Nothing
                            tbstNoOfPage.Caption = "Page: " + (icntr + 1).ToString + " of " + ipgcnt.ToString
                            Me.Focus()
                            EZTwain.DIB_Free(dibhand)
                            Exit Try
                        End If
                    End If
                Else
                    If ext.ToLower = ".ico" Then
                        Dim icn As Icon
                        icn = New Icon(strfladrs)
                        bm = icn.ToBitmap
                    End If
                    ' The bitmap that is rotated and scaled here comes from Image.FromFile on
                    ' strfladrs.
                    bm = Image.FromFile(strfladrs)
                    If introtate = 0 Then
                        bm.RotateFlip(RotateFlipType.Rotate180FlipNone) 'orgnl
                        bm.RotateFlip(RotateFlipType.Rotate180FlipNone)
                    ElseIf introtate = 1 Then
                        bm.RotateFlip(RotateFlipType.Rotate90FlipNone) '90
                    ElseIf introtate = 2 Then
                        bm.RotateFlip(RotateFlipType.Rotate180FlipNone) '180
                    ElseIf introtate = 3 Then
                        bm.RotateFlip(RotateFlipType.Rotate270FlipNone) '270
                    End If
                End If

                ' Each zoom in multiplies the shared size by 1.5, so 400 by 300 becomes 600 by
                ' 450. The box gets a 10 pixel margin when it is larger than the view, and
                ' otherwise stays at view plus 30. The later checks keep that floor, so a width of
                ' pbxPrevWd+5 ends at pbxPrevWd+30.
                If tbtnZoomIn.Enabled = True Then
                    newwd = CInt(newwd * 1.5)
                    newht = CInt(newht * 1.5)
                    If newwd > pbxPrevWd Then
                        pbxpreview.Width = newwd + 10
                    Else
                        pbxpreview.Width = pbxPrevWd + 30
                    End If
                    If newht > pbxPrevHt Then
                        pbxpreview.Height = newht + 10
                    Else
                        pbxpreview.Height = pbxPrevHt + 30
                    End If

                    If pbxpreview.Height <= pbxPrevHt + 30 Then
                        pbxpreview.Height = pbxPrevHt + 30
                    End If

                    If pbxpreview.Width <= pbxPrevWd + 30 Then
                        pbxpreview.Width = pbxPrevWd + 30
                    End If

                    ' Undocking lets the box grow past Panel1, so the panel's scrollbars can reach
                    ' the enlarged image.
                    pbxpreview.Dock = DockStyle.None
                    Panel1.AutoScroll = True

                    ' GetThumbnailImage needs an abort callback in its signature. The scaled copy
                    ' of the freshly rendered source replaces the preview, and OptimizeMemory
                    ' follows each new image.
                    pbxpreview.Image = bm.GetThumbnailImage(newwd, newht, AddressOf Thumbnailabort, IntPtr.Zero)
                    OptimizeMemory()
                End If
            End If
        Catch ex As Exception
            ' On failure zoom in is disabled and the size is divided by 1.5 twice (i takes 0 and
            ' 1). After a failed 900 by 675 step this gives 600 by 450, then 400 by 300, which
            ' undoes this step and the one before.
            tbtnZoomIn.Enabled = False
            Dim i As Int16
            For i = 0 To 1
                newwd = CInt(newwd / 1.5)
                newht = CInt(newht / 1.5)
            Next
            If newwd > pbxPrevWd Then
                pbxpreview.Width = newwd + 10
            Else
                pbxpreview.Width = pbxPrevWd + 30
            End If
            If newht > pbxPrevHt Then
                pbxpreview.Height = newht + 10
            Else
                pbxpreview.Height = pbxPrevHt + 30
            End If
            If pbxpreview.Height <= pbxPrevHt + 30 Then
                pbxpreview.Height = pbxPrevHt + 30
            End If

            If pbxpreview.Width <= pbxPrevWd + 30 Then
                pbxpreview.Width = pbxPrevWd + 30
            End If

            Panel1.AutoScroll = True
            OptimizeMemory()
            ' The retry at the reduced size is best effort: a second failure is swallowed, and the
            ' preview keeps its previous image.
            Try
                pbxpreview.Image = bm.GetThumbnailImage(newwd, newht, AddressOf Thumbnailabort, IntPtr.Zero)
            Catch
            End Try
            Panel1.AutoScroll = True
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Uses the same rendering as zoom in, then shrinks the shared size by intz times 1.5, or
    ''' disables zoom out when the size would get too small. Errors are logged with WriteLog and
    ''' shown only when Show_Error is set.
    ''' </summary>
    Private Function make_thumbnail_zoomOut(ByVal intz As Integer)
        Try
            Dim bm As Image
            Dim g As Graphics
            If pbxpreview.Image Is Nothing = False Then
                If ext = ".pdf" Then

                    ' The PDF render mirrors zoom in: page icntr is converted from points to
                    ' 96-dpi pixels, filled white, and painted through the bitmap's device
                    ' context.
                    objMain.AxVSPDFEditmain.printer.printWhat = VSPDFEditorX.TxVSPDFPrintWhat.vspwCurrentPage
                    System.Threading.Thread.Sleep(100)

                    Dim width, height As Double
                    Dim lwidth, lheight As Integer
                    Dim hdc_ As IntPtr
                    Dim newDC As IntPtr
                    objMain.AxVSPDFEditmain.getPageSize(icntr, width, height)
                    lwidth = Convert.ToInt32(width * 96 / 72)
                    lheight = Convert.ToInt32(height * 96 / 72)

Label2:             img = New Bitmap(lwidth, lheight)
                    g = Graphics.FromImage(img)
                    Dim eraseBrush As New SolidBrush(Color.White)
                    g.FillRectangle(eraseBrush, New Rectangle(0, 0, lwidth, lheight))
                    Application.DoEvents()

                    hdc_ = g.GetHdc()
                    Try
                        newDC = hdc_

                    Catch ex As Exception
                        GoTo Label2
                    End Try

                    objMain.AxVSPDFEditmain.paintPageToDc(newDC, 1, 0, 0, 1, 0, 0, icntr)
                    g.ReleaseHdc(hdc_)

                    bm = img
                    If introtate = 0 Then
                        bm.RotateFlip(RotateFlipType.Rotate180FlipNone) 'orgnl
                        bm.RotateFlip(RotateFlipType.Rotate180FlipNone)
                    ElseIf introtate = 1 Then
                        bm.RotateFlip(RotateFlipType.Rotate90FlipNone) '90
                    ElseIf introtate = 2 Then
                        bm.RotateFlip(RotateFlipType.Rotate180FlipNone) '180
                    ElseIf introtate = 3 Then
                        bm.RotateFlip(RotateFlipType.Rotate270FlipNone) '270
                    End If

                ElseIf ext.ToLower = ".tif" Or ext.ToLower = ".tiff" Then
                    ' The TIFF path matches zoom in, including the A157 message and the early Exit
                    ' Try when getimage returns a zero handle.
                    If introtate > 0 Then
                        Dim dibhand, rotator As IntPtr
                        dibhand = getimage()

                        If dibhand.Equals(IntPtr.Zero) = False Then
                            rotator = EZTwain.DIB_Rotate90(dibhand, introtate)

                            Dim hbm As IntPtr = EZTwain.DIB_ToDibSection(rotator)
                            bm = Image.FromHbitmap(hbm)
                            DeleteObject(hbm)
                            EZTwain.DIB_Free(rotator)
                            EZTwain.DIB_Free(dibhand)
                        Else
                            XtraMessageBox.Show(Me, Message("A157"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            pbxpreview.Image = Nothing
                            tbstNoOfPage.Caption = "Page: " + (icntr + 1).ToString + " of " + ipgcnt.ToString
                            Me.Focus()
                            EZTwain.DIB_Free(dibhand)
                            Exit Try
                        End If
                    ElseIf introtate = 0 Then
                        Dim dibhand As IntPtr
                        dibhand = getimage()

                        If dibhand.Equals(IntPtr.Zero) = False Then
                            Dim hbm As IntPtr = EZTwain.DIB_ToDibSection(dibhand)
                            bm = Image.FromHbitmap(hbm)
                            DeleteObject(hbm)
                            EZTwain.DIB_Free(dibhand)
                        Else
                            XtraMessageBox.Show(Me, Message("A157"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            pbxpreview.Image = Nothing
                            tbstNoOfPage.Caption = "Page: " + (icntr + 1).ToString + " of " + ipgcnt.ToString
                            Me.Focus()
                            EZTwain.DIB_Free(dibhand)
                            Exit Try
                        End If
                    End If
                Else
                    If ext.ToLower = ".ico" Then
                        Dim icn As Icon
                        icn = New Icon(strfladrs)
                        bm = icn.ToBitmap
                    End If
                    bm = Image.FromFile(strfladrs)
                    If introtate = 0 Then
                        bm.RotateFlip(RotateFlipType.Rotate180FlipNone) 'orgnl
                        bm.RotateFlip(RotateFlipType.Rotate180FlipNone)
                    ElseIf introtate = 1 Then
                        bm.RotateFlip(RotateFlipType.Rotate90FlipNone) '90
                    ElseIf introtate = 2 Then
                        bm.RotateFlip(RotateFlipType.Rotate180FlipNone) '180
                    ElseIf introtate = 3 Then
                        bm.RotateFlip(RotateFlipType.Rotate270FlipNone) '270
                    End If
                End If

                ' Shrinking is allowed only while both sides would stay above 18 after one 1.5
                ' step, that is, while both are above 27. With intz 1, 600 by 450 becomes 400 by
                ' 300. Once either side is 27 or less, zoom out is disabled and the size stays
                ' until zoom in re-enables it.
                If newwd / 1.5 > 18 And newht / 1.5 > 18 Then
                    newwd = CInt(newwd / (intz * 1.5))
                    newht = CInt(newht / (intz * 1.5))
                    If newwd > pbxPrevWd Then
                        pbxpreview.Width = newwd + 10
                    Else
                        pbxpreview.Width = pbxPrevWd + 30
                    End If

                    If newht > pbxPrevHt Then
                        pbxpreview.Height = newht + 10
                    Else
                        pbxpreview.Height = pbxPrevHt + 30
                    End If

                    If pbxpreview.Height <= pbxPrevHt + 30 Then
                        pbxpreview.Height = pbxPrevHt + 30
                    End If

                    If pbxpreview.Width <= pbxPrevWd + 30 Then
                        pbxpreview.Width = pbxPrevWd + 30
                    End If

                    If pbxpreview.Width > pbxPrevWd Or pbxpreview.Height > pbxPrevHt Then
                        Panel1.AutoScroll = True
                    Else
                        Panel1.AutoScroll = False
                    End If

                    ' The preview is replaced by a thumbnail of the freshly rendered source, so
                    ' repeated zooming never rescales an already scaled image.
                    pbxpreview.Image = bm.GetThumbnailImage(newwd, newht, AddressOf Thumbnailabort, IntPtr.Zero)
                    OptimizeMemory()
                Else
                    tbtnZoomOut.Enabled = False

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Raises pbxpreview to at least the view area plus 30 pixels in each direction and never
    ''' shrinks it; it returns no value.
    ''' </summary>
    Private Function set_Picturebox_size()
        Try
            If pbxpreview.Height <= pbxPrevHt + 30 Then
                pbxpreview.Height = pbxPrevHt + 30
            End If
            If pbxpreview.Width <= pbxPrevWd + 30 Then
                pbxpreview.Width = pbxPrevWd + 30
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' PDF files zoom the viewer control by 10 per click. Other files go through
    ''' make_thumbnail_zoomOut with factor 1, which handles its own errors. For those files zoom in
    ''' is then re-enabled, undoing a disable from a failed zoom in, and both fit modes are cleared
    ''' so a later rotation keeps the manual size.
    ''' </summary>
    Private Sub tbtnZoomOut_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnZoomOut.ItemClick
        Try
            If ext.ToLower = ".pdf" Then
                Me.AxVSPDFEditViewer.Zoom = Me.AxVSPDFEditViewer.Zoom - 10
            Else
                make_thumbnail_zoomOut(1)
                Me.tbtnZoomIn.Enabled = True
                blnFitScreen = False
                blnFitWidth = False
                Me.pbxpreview.Refresh()
                Me.Focus()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors zoom out: PDF zoom rises by 10, while other files grow through
    ''' make_thumbnail_zoomIn, get zoom out re-enabled, and have both fit modes cleared.
    ''' </summary>
    Private Sub tbtnZoomIn_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnZoomIn.ItemClick
        Try
            If ext.ToLower = ".pdf" Then
                Me.AxVSPDFEditViewer.Zoom = Me.AxVSPDFEditViewer.Zoom + 10
            Else
                make_thumbnail_zoomIn(1)
                Me.tbtnZoomOut.Enabled = True
                blnFitScreen = False
                blnFitWidth = False
                Me.Focus()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' PDF pages are rotated by the viewer control and nothing else here runs for them. For other
    ''' files introtate steps to the next quarter turn, the source is re-rendered at that absolute
    ''' rotation, and the result is sized by fit width, fit screen or the current size, whichever
    ''' applies.
    ''' </summary>
    Private Sub tbtnRotate_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnRotate.ItemClick
        Try
            If ext.ToLower = ".pdf" Then
                Me.AxVSPDFEditViewer.rotatePage(True)
                Exit Sub
            End If

            ' With no preview image there is nothing to rotate, and introtate stays unchanged.
            If pbxpreview.Image Is Nothing = True Then
                Exit Sub
            End If
            Dim g As Graphics
            Dim bm As Image
            Dim i As Integer
            Dim Myrect As System.Drawing.Rectangle
            Dim newDC As IntPtr
            Dim hdc_ As IntPtr
            Dim width, height As Double
            Dim lwidth, lheight As Integer


            Panel1.AutoScroll = True

            ' introtate cycles 0, 1, 2, 3, 0; any value of 3 or more resets to 0.
            If introtate < 3 Then
                introtate = introtate + 1
            ElseIf introtate >= 3 Then
                introtate = 0
            End If
            If ext = ".pdf" Then
                objMain.AxVSPDFEditmain.printer.printWhat = VSPDFEditorX.TxVSPDFPrintWhat.vspwCurrentPage
                System.Threading.Thread.Sleep(100)

                objMain.AxVSPDFEditmain.getPageSize(icntr, width, height)
                lwidth = Convert.ToInt32(width * 96 / 72)
                lheight = Convert.ToInt32(height * 96 / 72)

Label1:         img = New Bitmap(lwidth, lheight)
                g = Graphics.FromImage(img)

                Dim eraseBrush As New SolidBrush(Color.White)
                Myrect = New Rectangle(0, 0, lwidth, lheight)
                g.FillRectangle(eraseBrush, Myrect)
                Application.DoEvents()

                hdc_ = g.GetHdc()

                Try
                    newDC = hdc_
                Catch ex As Exception
                    GoTo Label1
                End Try

                objMain.AxVSPDFEditmain.paintPageToDc(newDC, 1, 0, 0, 1, 0, 0, icntr)
                g.ReleaseHdc(hdc_)

                bm = img

                If introtate = 0 Then
                    bm.RotateFlip(RotateFlipType.Rotate180FlipNone) 'orgnl

                    bm.RotateFlip(RotateFlipType.Rotate180FlipNone)
                ElseIf introtate = 1 Then
                    bm.RotateFlip(RotateFlipType.Rotate90FlipNone) '90
                ElseIf introtate = 2 Then
                    bm.RotateFlip(RotateFlipType.Rotate180FlipNone) '180
                ElseIf introtate = 3 Then
                    bm.RotateFlip(RotateFlipType.Rotate270FlipNone) '270
                End If
            ElseIf ext.ToLower = ".tif" Or ext.ToLower = ".tiff" Then
                ' TIFF pages are fetched and rotated through EZTwain as in the zoom methods, with
                ' the DIBs and the GDI bitmap freed after the copy.
                Dim dibhand As IntPtr

                If introtate > 0 Then
                    dibhand = getimage()
                    Dim rotator As IntPtr = EZTwain.DIB_Rotate90(dibhand, introtate)
                    Dim hbm As IntPtr = EZTwain.DIB_ToDibSection(rotator)
                    bm = Image.FromHbitmap(hbm)
                    DeleteObject(hbm)
                    EZTwain.DIB_Free(rotator)
                    EZTwain.DIB_Free(dibhand)
                ElseIf introtate = 0 Then
                    dibhand = getimage()
                    Dim hbm As IntPtr = EZTwain.DIB_ToDibSection(dibhand)
                    bm = Image.FromHbitmap(hbm)
                    DeleteObject(hbm)
                    EZTwain.DIB_Free(dibhand)
                End If
            Else
                If ext.ToLower = ".ico" Then
                    Dim icn As Icon
                    icn = New Icon(strfladrs)
                    bm = icn.ToBitmap
                End If
                bm = Image.FromFile(strfladrs)
                If introtate = 0 Then
                    bm.RotateFlip(RotateFlipType.Rotate180FlipNone) 'orgnl
                    bm.RotateFlip(RotateFlipType.Rotate180FlipNone)
                ElseIf introtate = 1 Then
                    bm.RotateFlip(RotateFlipType.Rotate90FlipNone) '90
                ElseIf introtate = 2 Then
                    bm.RotateFlip(RotateFlipType.Rotate180FlipNone) '180
                ElseIf introtate = 3 Then
                    bm.RotateFlip(RotateFlipType.Rotate270FlipNone) '270
                End If
            End If
            ' In fit width, an image wider than the view is scaled to pbxPrevWd wide and keeps its
            ' aspect ratio; both ratio branches give a height of pbxPrevWd times H over W. So 1000
            ' by 1500 with pbxPrevWd 500 becomes 500 by 750.
            If blnFitWidth = True Then

                If bm.Width > pbxPrevWd Then
                    If bm.Height > bm.Width Then
                        ratio = bm.Height / bm.Width
                        lwidth = pbxPrevWd
                        lheight = CInt(pbxPrevWd * ratio)
                    Else
                        ratio = bm.Width / bm.Height
                        lwidth = pbxPrevWd
                        lheight = CInt(pbxPrevWd / ratio)
                    End If

                    ' The box is 12 pixels wider than the view when the scaled height exceeds it,
                    ' and 30 wider otherwise. Its height is the image plus 10 once the image
                    ' reaches view height plus 30, and view height plus 30 otherwise.
                    If lheight > pbxPrevHt Then
                        pbxpreview.Width = pbxPrevWd + 12
                    Else
                        pbxpreview.Width = pbxPrevWd + 30
                    End If
                    If lheight >= pbxPrevHt + 30 Then
                        pbxpreview.Height = lheight + 10
                    Else
                        pbxpreview.Height = pbxPrevHt + 30
                    End If
                    pbxpreview.Image = bm.GetThumbnailImage(lwidth, lheight, AddressOf Thumbnailabort, IntPtr.Zero)
                Else
                    ' An image no wider than the view is shown unscaled, and newwd and newht take
                    ' its size so later zoom steps start from it.
                    pbxpreview.Image = bm
                    newwd = bm.Width
                    newht = bm.Height
                    If bm.Height > pbxPrevHt + 18 Then
                        pbxpreview.Width = pbxPrevWd + 12
                    Else
                        pbxpreview.Width = pbxPrevWd + 30
                    End If

                    If bm.Height < pbxPrevHt + 30 Then
                        pbxpreview.Height = pbxPrevHt + 30
                    Else
                        pbxpreview.Height = bm.Height + 10
                    End If
                End If
            ElseIf blnFitScreen = True Then

                ' Fit screen scales the image down to fit both view sides and never enlarges it. A
                ' portrait 800 by 1200 image in a 500 by 400 view gets newht 400 and newwd 800
                ' times 400 over 1200, rounded to 267, which already fits.
                If bm.Height > bm.Width Then
                    If bm.Height > pbxPrevHt Then
                        newht = pbxPrevHt
                    Else
                        newht = bm.Height
                    End If
                    ratio = bm.Height / bm.Width
                    newwd = CInt(newht / ratio)
                    If newwd > pbxPrevWd Then
                        Dim nw As Double
                        nw = newwd / pbxPrevWd
                        newwd = pbxPrevWd
                        newht = CInt(newht / nw)
                    End If
                Else
                    If bm.Width > pbxPrevWd Then
                        newwd = pbxPrevWd
                    Else
                        newwd = bm.Width
                    End If
                    ratio = bm.Width / bm.Height
                    newht = CInt(newwd / ratio)

                    ' A landscape 1200 by 800 image in a 500 by 300 view first becomes 500 by 333,
                    ' which is too tall, so both sides are divided by 333/300 to give 450 by 300.
                    If newht > pbxPrevHt Then
                        Dim nh As Double
                        nh = newht / pbxPrevHt
                        newht = pbxPrevHt
                        newwd = CInt(newwd / nh)
                    End If
                End If

                ' The box is reset to the view size plus 30 before the scaled image is placed.
                pbxpreview.Width = pbxPrevWd + 30
                pbxpreview.Height = pbxPrevHt + 30
                set_Picturebox_size()
                pbxpreview.Image = bm.GetThumbnailImage(newwd, newht, AddressOf Thumbnailabort, IntPtr.Zero)
            Else
                ' With no fit mode the current displayed size is kept but its width and height are
                ' swapped, because each click is a quarter turn. A 600 by 400 preview becomes 400
                ' by 600, and the step from 3 back to 0 is also a quarter turn.
                i = pbxpreview.Image.Width
                lwidth = pbxpreview.Image.Height

                pbxpreview.Image = bm.GetThumbnailImage(lwidth, i, AddressOf Thumbnailabort, IntPtr.Zero)
                newwd = pbxpreview.Image.Width
                newht = pbxpreview.Image.Height
                ' In each direction the box becomes the image plus 10 only beyond the view plus
                ' 30; otherwise it stays at the view plus 30.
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
            ' OptimizeMemory runs once the new image is set, and then the box is redrawn and focus
            ' returns to the form.
            OptimizeMemory()
            pbxpreview.Refresh()
            Me.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
