' Drives the scanner form's profile grid lookup editor and its scanned-page preview. In the grid,
' Delete clears the active lookup value, and typed text that is not in the list is added to the
' editor's table under the next free PID. The zoom and fit toolbar buttons each set one
' display-mode flag true and the others false, then call show_preview. show_preview picks the page
' through EZTwain, loads and rotates it, and records its size in imgwd/imght. It then calls
' Image_size to work out newwd/newht and the picture box size from the viewport size pbxwd/pbxht,
' and draws a thumbnail. The paging buttons move ipgcnt, and mouse down/up pans the scrolled
' panel.
#Region "Imports"
Imports DevExpress.XtraEditors
#End Region
Namespace DranoLia
Partial Public Class frmScanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "variable declaration"
#End Region
#Region "Scanner Events"
    ''' <summary>
    ''' Works on the grid's active editor rather than the sender. Handling the key stops the Delete
    ''' from being processed further once the value is cleared.
    ''' </summary>
    Private Sub rpilookupedit_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rpilookupedit.KeyUp
        Try
            If e.KeyCode = Keys.Delete Then
                Dim lookupedit As DevExpress.XtraEditors.LookUpEdit = CType(gvProfile.ActiveEditor, DevExpress.XtraEditors.LookUpEdit)
                lookupedit.EditValue = Nothing
                e.Handled = True
            End If
        Catch ex As Exception
            ' Every handler in this form logs the exception and shows it in a message box only
            ' when Show_Error is set.
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Raised when the typed text matches no list entry. Empty text clears the value. Any other
    ''' text becomes a new row in the editor's DataTable, is written to the focused cell, and is
    ''' then selected as the editor's key.
    ''' </summary>
    Private Sub rpilookupedit_ProcessNewValue(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ProcessNewValueEventArgs) Handles rpilookupedit.ProcessNewValue
        Try
            Dim lookupedit As DevExpress.XtraEditors.LookUpEdit = CType(gvProfile.ActiveEditor, DevExpress.XtraEditors.LookUpEdit)
            Dim propertyname As String = gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, "PROPERTYNAME")
            If e.DisplayValue = String.Empty Then
                lookupedit.EditValue = Nothing
                e.Handled = True
                Exit Sub
            End If
            Dim datasource As DataTable = CType(lookupedit.Properties.DataSource, DataTable)
            Dim rowNew As DataRow
            Dim propID As String
            ' PID is the next number above the current maximum. For example, existing PIDs 1, 3
            ' and null give 4, and an empty table gives 1.
            If datasource.Rows.Count = 0 Then
                propID = 1
            Else
                Dim maxID As Integer = 0
                For Each row As DataRow In datasource.Rows
                    ' Rows with a null PID are skipped so CInt is never applied to DBNull.
                    If Not IsDBNull(row.Item("PID")) AndAlso CInt(row.Item("PID")) > maxID Then maxID = CInt(row.Item("PID"))
                Next
                propID = maxID + 1
            End If
            rowNew = datasource.NewRow()
            ' Columns 1 and 2 both receive the typed text.
            rowNew.Item(1) = e.DisplayValue
            rowNew.Item(2) = e.DisplayValue
            rowNew.Item("PID") = propID
            datasource.Rows.Add(rowNew)
            ' Accepting changes leaves the new row in the Unchanged state instead of Added.
            datasource.AcceptChanges()
            Me.gvProfile.SetRowCellValue(Me.gvProfile.FocusedRowHandle, Me.gvProfile.FocusedColumn, e.DisplayValue)
            ' The key is found by looking up the text just added, so it resolves to the new row's
            ' entry.
            lookupedit.EditValue = lookupedit.Properties.GetKeyValueByDisplayValue(e.DisplayValue)
            e.Handled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region "zoom events"
    ''' <summary>
    ''' Zoom out. Image_size divides newwd and newht by 1.5 when show_preview reloads the page.
    ''' </summary>
    Private Sub tbtnZoomOut_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomout.Click
        Try
            ''This toolbar item is for zoom out the preview image
            blnFitWidth = False
            blnactualsize = False
            blnFitScreen = False
            blnzoomin = False
            blnrotate = False
            blnzoomout = True
            Call show_preview()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Zoom in. Image_size multiplies newwd and newht by 1.5 when show_preview reloads the page.
    ''' </summary>
    Private Sub tbtnZoomIn_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnzoomin.Click
        Try
            ''This toolbar item is for zoom in the preview image
            blnFitWidth = False
            blnactualsize = False
            blnFitScreen = False
            blnzoomin = True
            blnrotate = False
            blnzoomout = False
            Call show_preview()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fit to window. The page is scaled to fit both viewport dimensions without being enlarged.
    ''' </summary>
    Private Sub tbtnFitWin_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFitwin.Click
        Try
            ''This toolbar item is for fit to window size for the preview image
            blnFitWidth = False
            blnactualsize = False
            blnFitScreen = True
            blnzoomin = False
            blnzoomout = False
            blnrotate = False
            Call show_preview()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fit to width. The page width is set to the viewport width and the height follows the aspect
    ''' ratio.
    ''' </summary>
    Private Sub tbtnFitWidth_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFitWidth.Click
        Try
            ''This toolbar item is for fit to width for the preview image
            blnFitWidth = True
            blnactualsize = False
            blnFitScreen = False
            blnzoomin = False
            blnrotate = False
            blnzoomout = False
            Call show_preview()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Actual size. The page is drawn at its pixel size, with scrolling when it is larger than the
    ''' viewport.
    ''' </summary>
    Private Sub tbtnActualSize_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActualSize.Click
        Try
            ''This toolbar item is for actual sized for the preview image
            blnFitWidth = False
            blnactualsize = True
            blnFitScreen = False
            blnzoomin = False
            blnzoomout = False
            blnrotate = False
            Call show_preview()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region "pagin events"
    ''' <summary>
    ''' ipgcnt is a 0-based page index, so 0 is the first page. The button is disabled until
    ''' show_preview re-enables it for the new position.
    ''' </summary>
    Private Sub tbtnPrevPg_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevPg.Click
        Try
            ''This toolbar item is for click then page preview will be back one page
            If ipgcnt > 0 Then
                btnPrevPg.Enabled = False
                ipgcnt = ipgcnt - 1
                ' Image_size applies one zoom step again on reload, so the size is first stepped
                ' back to keep the same zoom on the new page. For example, with zoom in on and
                ' newwd 600, this gives 400, and the reload brings it back to 600.
                If blnzoomin Then
                    newwd = newwd / 1.5
                    newht = newht / 1.5
                ElseIf blnzoomout Then
                    newwd = newwd * 1.5
                    newht = newht * 1.5
                End If
                Call show_preview()
            End If
            pbxImagePreview.Refresh()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Restores the cursor set by show_preview's WaitCursor, even if loading failed.
            DefaultCursorProf()
        End Try
    End Sub
    ''' <summary>
    ''' itotalPgCnt is the last 0-based page index, so a 3-page file has itotalPgCnt 2.
    ''' </summary>
    Private Sub tbtnNextPg_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextPg.Click
        Try
            ''This toolbar item is for click then page preview will be next page
            If ipgcnt < itotalPgCnt Then
                btnNextPg.Enabled = False
                ipgcnt = ipgcnt + 1
                ' Same pre-compensation as the previous-page handler, so the zoom level carries
                ' over to the next page.
                If blnzoomin Then
                    newwd = newwd / 1.5
                    newht = newht / 1.5
                ElseIf blnzoomout Then
                    newwd = newwd * 1.5
                    newht = newht * 1.5
                End If
                Call show_preview()
            End If
            pbxImagePreview.Refresh()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            DefaultCursorProf()
        End Try
    End Sub
#End Region
#Region "Function regards to Preview Image"
    ''' <summary>
    ''' Sets newwd/newht (the drawn size) and the picture box size from imgwd/imght and the viewport
    ''' pbxwd/pbxht. The flags are tested in order (fit width, fit screen, actual size, zoom in,
    ''' zoom out, rotate) and only the first true one acts. A 20-pixel margin is added to the box,
    ''' and Panel1 scrolls when the box outgrows the viewport. With blnsizechng True, the zoom
    ''' branches keep the current size instead of stepping it.
    ''' </summary>
    Private Sub Image_size(Optional ByVal blnsizechng As Boolean = False)
        Try
            ''this function is to uniform image the preview image
            Dim prop As Double
            If blnFitWidth Then
                pbxImagePreview.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Clip
                newwd = pbxwd
                btnzoomin.Enabled = True
                btnZoomout.Enabled = True

                ' Both branches keep the aspect ratio. For example, with pbxwd 500, a 1000x1500
                ' (wd x ht) page gives prop 1.5 and newht 750, and a 1500x1000 page gives newht
                ' 333.3.
                If imght > imgwd Then
                    prop = imght / imgwd
                    newht = prop * newwd
                Else
                    prop = imgwd / imght
                    newht = newwd / prop
                End If
                ' A page taller than the viewport makes the box taller and turns scrolling on,
                ' while its width stays at the viewport width.
                If newht + 20 > pbxht Then
                    Panel1.AutoScroll = True
                    pbxImagePreview.Size = New Size(pbxwd, newht + 20)
                Else
                    pbxImagePreview.Size = New Size(pbxwd + 20, pbxht + 20)
                    Panel1.AutoScroll = False
                End If
            ElseIf blnFitScreen Then
                btnzoomin.Enabled = True
                btnZoomout.Enabled = True
                ' Fit screen caps the longer side at its viewport size, or leaves it at the image
                ' size if smaller. It then derives the other side and, if that still overflows,
                ' shrinks both by ratio r. For example, a 2000x800 (wd x ht) page in a 600x1000
                ' viewport gives newwd 600, prop 2.5 and newht 240.
                Dim r As Double
                If imght > imgwd Then
                    If imght > pbxht Then
                        newht = pbxht
                    Else
                        newht = imght
                    End If
                    prop = imght / imgwd
                    newwd = newht / prop
                    If newwd > pbxwd Then
                        r = newwd / pbxwd
                        newwd = pbxwd
                        newht = newht / r
                    End If
                Else
                    If imgwd > pbxwd Then
                        newwd = pbxwd
                    Else
                        newwd = imgwd
                    End If
                    prop = imgwd / imght
                    newht = newwd / prop
                    If newht > pbxht Then
                        r = newht / pbxht
                        newht = pbxht
                        newwd = newwd / r
                    End If
                End If
                ' The box is fixed at viewport plus margin with no scrolling. SizeMode is not
                ' changed in this branch.
                pbxImagePreview.Size = New Size(pbxwd + 20, pbxht + 20)
                Panel1.AutoScroll = False
            ElseIf blnactualsize Then
                btnzoomin.Enabled = True
                btnZoomout.Enabled = True
                pbxImagePreview.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Clip
                newwd = imgwd
                newht = imght
                ' When scrolling, the box gets a 40-pixel margin instead of 20.
                If newwd + 20 > pbxwd OrElse newht + 20 > pbxht Then
                    Panel1.AutoScroll = True
                    pbxImagePreview.Size = New Size(newwd + 40, newht + 40)
                Else
                    Panel1.AutoScroll = False
                    pbxImagePreview.Size = New Size(newwd + 20, newht + 20)
                End If
                ' The box is never smaller than the viewport plus 20 in either dimension.
                If newwd < pbxwd + 20 Then
                    pbxImagePreview.Width = pbxwd + 20
                End If
                If newht < pbxht + 20 Then
                    pbxImagePreview.Height = pbxht + 20
                End If
            ElseIf blnzoomin Then
                pbxImagePreview.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Clip
                ' Zooming in stops when the next step would exceed Int16.MaxValue (32767) in
                ' either dimension. For example, newwd 22000 would become 33000, so the button is
                ' disabled and the size left unchanged.
                If newwd * 1.5 > Int16.MaxValue OrElse newht * 1.5 > Int16.MaxValue Then
                    btnzoomin.Enabled = False
                Else
                    btnZoomout.Enabled = True
                    If Not blnsizechng Then
                        newwd = newwd * 1.5
                        newht = newht * 1.5
                    End If
                    ' The box is at least the viewport plus 20, and gains another 20 in each
                    ' dimension when it needs scrolling.
                    If newwd + 20 >= pbxwd Then
                        pbxImagePreview.Width = newwd + 20
                    Else
                        pbxImagePreview.Width = pbxwd + 20
                    End If
                    If newht + 20 >= pbxht Then
                        pbxImagePreview.Height = newht + 20
                    Else
                        pbxImagePreview.Height = pbxht + 20
                    End If
                    If pbxImagePreview.Height > pbxht + 20 Or pbxImagePreview.Width > pbxwd + 20 Then
                        Panel1.AutoScroll = True
                        pbxImagePreview.Height = pbxImagePreview.Height + 20
                        pbxImagePreview.Width = pbxImagePreview.Width + 20
                    Else
                        Panel1.AutoScroll = False
                    End If
                End If
            ElseIf blnzoomout Then
                pbxImagePreview.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Clip
                ' Both dimensions must stay above 18 pixels after the step. For example, 30
                ' becomes 20 and is allowed, but 27 would become 18, so zoom out is disabled
                ' instead.
                If newwd / 1.5 > 18 And newht / 1.5 > 18 Then
                    btnzoomin.Enabled = True
                    If Not blnsizechng Then
                        newwd = newwd / 1.5
                        newht = newht / 1.5
                    End If
                    If newwd + 20 >= pbxwd Then
                        pbxImagePreview.Width = newwd + 20
                    Else
                        pbxImagePreview.Width = pbxwd + 20
                    End If
                    If newht + 20 >= pbxht Then
                        pbxImagePreview.Height = newht + 20
                    Else
                        pbxImagePreview.Height = pbxht + 20
                    End If
                    If pbxImagePreview.Height > pbxht + 20 Or pbxImagePreview.Width > pbxwd + 20 Then
                        Panel1.AutoScroll = True
                        pbxImagePreview.Height = pbxImagePreview.Height + 20
                        pbxImagePreview.Width = pbxImagePreview.Width + 20
                    Else
                        Panel1.AutoScroll = False
                    End If
                Else
                    btnZoomout.Enabled = False
                End If
            ElseIf blnrotate Then
                ' Rotate keeps newwd/newht, which show_preview has already swapped, and only
                ' resizes the box. Its scroll test compares against the viewport without the
                ' 20-pixel margin.
                If newwd + 20 >= pbxwd Then
                    pbxImagePreview.Width = newwd + 20
                Else
                    pbxImagePreview.Width = pbxwd + 20
                End If
                If newht + 20 >= pbxht Then
                    pbxImagePreview.Height = newht + 20
                Else
                    pbxImagePreview.Height = pbxht + 20
                End If
                If pbxImagePreview.Height > pbxht Or pbxImagePreview.Width > pbxwd Then
                    Panel1.AutoScroll = True
                    pbxImagePreview.Height = pbxImagePreview.Height + 20
                    pbxImagePreview.Width = pbxImagePreview.Width + 20
                Else
                    Panel1.AutoScroll = False
                End If
            End If
            ' The panel is put back at (0, 30) after every sizing pass.
            Panel1.Location = New Point(0, 30)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Abort callback required by GetThumbnailImage. The returned 0 converts to False, so thumbnail
    ''' creation is never aborted.
    ''' </summary>
    Private Function Thumbnailabort() As Boolean
        Return 0
    End Function
    ''' <summary>
    ''' Loads the current page of file arrFladrs_img(iflcnt), applies the rotation in introtate,
    ''' sizes it through Image_size, shows a thumbnail and updates the paging buttons. blnsizechng
    ''' is passed through to Image_size.
    ''' </summary>
    Private Sub show_preview(Optional ByVal blnsizechng As Boolean = False)
        Dim Image As System.Drawing.Image
        Try
            ''this function is where the preview image will be showed
            WaitCursor()

            ' In append mode, the page loaded is offset by iApnd_pgcnt, while the page label still
            ' counts from ipgcnt.
            If blnApndflg = True OrElse rdgnew_apndScan.SelectedIndex = 1 Then
                Dim cnt As Integer = iApnd_pgcnt + ipgcnt
                EZTwain.DIB_SelectPageToLoad(cnt)
            Else
                EZTwain.DIB_SelectPageToLoad(ipgcnt)
            End If

            ' The label is 1-based. For example, ipgcnt 0 with itotalPgCnt 2 shows "Page: 1/3".
            txtPageNo.Text = "Page: " & ipgcnt + 1 & "/" & itotalPgCnt + 1
            Panel1.AutoScroll = False
            Panel1.Location = New Point(0, 30)
            pbxImagePreview.Location = New Point(3, 3)
            pbxImagePreview.Properties.PictureAlignment = ContentAlignment.MiddleCenter
            ' The page chosen by DIB_SelectPageToLoad above applies to this load, so the select
            ' call must come first.
            Hdib = EZTwain.DIB_LoadFromFilename(arrFladrs_img(iflcnt))
            If Hdib.Equals(IntPtr.Zero) = False Then
                Dim hImage As IntPtr
                ' The DIB is turned into a GDI bitmap handle and copied into a GDI+ Image. The
                ' handle and the DIB are then freed because the Image holds its own copy.
                hImage = EZTwain.DIB_ToDibSection(Hdib)
                Image = Image.FromHbitmap(hImage)
                DeleteObject(hImage)
                EZTwain.DIB_Free(Hdib)
                Application.DoEvents()
                Dim rotate As Integer
                ' introtate 0 to 3 chooses no turn, 90, 180 or 270 degrees. In every case, when
                ' blnrotate is set and both sizes are nonzero, newwd and newht are swapped so the
                ' drawn size follows the turned page. For example, 400x600 becomes 600x400.
                If introtate = 0 Then
                    If blnrotate Then
                        If Not newwd = 0 AndAlso Not newht = 0 Then
                            rotate = newwd : newwd = newht : newht = rotate
                        End If
                    End If
                ElseIf introtate = 1 Then
                    ''90*counter clock wise
                    Image.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone)
                    If blnrotate Then
                        If Not newwd = 0 AndAlso Not newht = 0 Then
                            rotate = newwd : newwd = newht : newht = rotate
                        End If
                    End If
                ElseIf introtate = 2 Then
                    Image.RotateFlip(System.Drawing.RotateFlipType.Rotate180FlipNone)
                    If blnrotate Then
                        If Not newwd = 0 AndAlso Not newht = 0 Then
                            rotate = newwd : newwd = newht : newht = rotate
                        End If
                    End If
                ElseIf introtate = 3 Then
                    Image.RotateFlip(System.Drawing.RotateFlipType.Rotate270FlipNone)
                    If blnrotate Then
                        If Not newwd = 0 AndAlso Not newht = 0 Then
                            rotate = newwd : newwd = newht : newht = rotate
                        End If
                    End If
                End If
                ' The size is read after rotating, so Image_size works with the turned dimensions.
                imght = (Image.Height)
                imgwd = (Image.Width)
                If pbxImagePreview.Image IsNot Nothing Then
                    pbxImagePreview.Image = Nothing
                End If
                Application.DoEvents()
                Image_size(blnsizechng)
                Application.DoEvents()
                OptimizeMemory()
                ' The picture box shows a newly created thumbnail at newwd x newht, which lets the
                ' source Image be disposed in Finally.
                pbxImagePreview.Image = Image.GetThumbnailImage(newwd, newht, AddressOf Thumbnailabort, Nothing)
                pbxImagePreview.Refresh()
                ' A single page disables both buttons. The last page disables only Next, the first
                ' page disables only Previous, and any middle page enables both.
                If ipgcnt = 0 AndAlso itotalPgCnt = 0 Then
                    btnNextPg.Enabled = False
                    btnPrevPg.Enabled = False
                ElseIf ipgcnt <> 0 AndAlso ipgcnt = itotalPgCnt Then
                    btnNextPg.Enabled = False
                    btnPrevPg.Enabled = True
                ElseIf ipgcnt = 0 AndAlso ipgcnt <> itotalPgCnt Then
                    btnNextPg.Enabled = True
                    btnPrevPg.Enabled = False
                Else
                    btnNextPg.Enabled = True
                    btnPrevPg.Enabled = True
                End If
            Else
                ' A zero DIB handle means the file could not be loaded, so message A157 is shown
                ' and the preview is cleared.
                XtraMessageBox.Show(Me, MainModule.Message("A157"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                pbxImagePreview.Image = Nothing
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' If drawing fails while zoomed in, the size backs off two zoom steps (divided by
            ' 2.25, so 30000 becomes 13333), zoom in is disabled, and the box is resized and
            ' redrawn at the smaller size.
            If blnzoomin Then
                btnzoomin.Enabled = False
                For i As Int16 = 0 To 1
                    newwd = newwd / 1.5
                    newht = newht / 1.5
                Next
                If newwd + 20 >= pbxwd Then
                    pbxImagePreview.Width = newwd + 20
                Else
                    pbxImagePreview.Width = pbxwd + 20
                End If
                If newht + 20 >= pbxht Then
                    pbxImagePreview.Height = newht + 20
                Else
                    pbxImagePreview.Height = pbxht + 20
                End If
                If pbxImagePreview.Height > pbxht + 20 Or pbxImagePreview.Width > pbxwd + 20 Then
                    Panel1.AutoScroll = True
                    pbxImagePreview.Height = pbxImagePreview.Height + 20
                    pbxImagePreview.Width = pbxImagePreview.Width + 20
                Else
                    Panel1.AutoScroll = False
                End If
                Application.DoEvents()
                If pbxImagePreview.Image IsNot Nothing Then
                    pbxImagePreview.Image = Nothing
                End If
                OptimizeMemory()
                pbxImagePreview.Image = Image.GetThumbnailImage(newwd, newht, AddressOf Thumbnailabort, Nothing)
            End If
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Only the source Image is disposed here. The picture box keeps its separate
            ' thumbnail.
            If Image IsNot Nothing Then
                Image.Dispose()
            End If
            OptimizeMemory()
            DefaultCursorProf()
        End Try
    End Sub

#End Region
#Region "Preview Image"
    ''' <summary>
    ''' The hand cursor stays until focus leaves the box or a page load resets it.
    ''' </summary>
    Private Sub pbxImagePreview_Click(sender As Object, e As EventArgs) Handles pbxImagePreview.Click
        Try
            ''this event is set when the preview image is clicked the mouse icon will be hand sign icon
            pbxImagePreview.Cursor = Cursors.Hand
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Resets the cursor set by the click handler.
    ''' </summary>
    Private Sub pbxImagePreview_Leave(sender As Object, e As EventArgs) Handles pbxImagePreview.Leave
        Try
            ''this event is to change the icon mouse pointer to default when focus leaves the preview image
            DefaultCursorProf()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Other mouse buttons leave PanStartPt unchanged.
    ''' </summary>
    Private Sub pbxImagePreview_MouseDown(sender As Object, e As MouseEventArgs) Handles pbxImagePreview.MouseDown
        Try
            ' The point the drag starts from; MouseUp scrolls the panel by the distance moved.
            If e.Button = MouseButtons.Left Then PanStartPt = e.Location
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Panning happens once, on release, and only when the panel is scrollable. AutoScrollPosition
    ''' reads back as negative offsets, so subtracting it gives the positive position to set. For
    ''' example, with the position at (-100, -50) and a drag from (200, 200) to (150, 180), the new
    ''' position is (150, 70).
    ''' </summary>
    Private Sub pbxImagePreview_MouseUp(sender As Object, e As MouseEventArgs) Handles pbxImagePreview.MouseUp
        Try
            ''this event is to drag the image preview using left mouse pointer
            If e.Button = MouseButtons.Left Then
                If Panel1.AutoScroll Then
                    Dim DeltaX As Integer = PanStartPt.X - e.X
                    Dim DeltaY As Integer = PanStartPt.Y - e.Y
                    Panel1.AutoScrollPosition = New Point(DeltaX - Panel1.AutoScrollPosition.X, DeltaY - Panel1.AutoScrollPosition.Y)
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
End Class
End Namespace
