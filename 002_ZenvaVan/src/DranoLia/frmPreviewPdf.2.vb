' Shows a preview window for the file selected in the main form's grid. PDFs are drawn by the
' AxVSPDFEditViewer control, TIFFs page by page through EZTwain, and other single-page images in
' the pbxpreview picture box. The Load handler resolves the file path, extension and page count
' into shared fields (strfladrs, ext, ipgcnt, icntr), sizes the panels, then calls show_preview
' and sets up next/previous picture navigation from the grid rows. show_preview draws page icntr
' using the blnFitWidth flag and refreshes the page caption and page buttons. Closing resets the
' PDF viewer and closes the find window when blnfrmfind is set.
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraPrinting
Imports System.IO

Namespace DranoLia
Partial Public Class frmPreviewPdf
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents myLink As DevExpress.XtraPrinting.Link

    ''' <summary>
    ''' Whenever the preview gets focus while the find window is open, the find window is raised
    ''' again so it stays in front of the preview.
    ''' </summary>
    Private Sub frmPreviewPdf_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            If blnfrmfind = True Then
                objFrmFind.TopMost = True
                objFrmFind.Activate()
            End If
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' For a PDF, the user is only informed with message A207 when the viewer reports changes; the
    ''' close is not cancelled. The viewer is then reset with New() and the find window is closed.
    ''' </summary>
    Private Sub frmPreviewPdf_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If ext.ToLower = ".pdf" Then
                If AxVSPDFEditViewer.Changed Then
                    XtraMessageBox.Show(Message("A207"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

            AxVSPDFEditViewer.New()
            If blnfrmfind = True Then
                objFrmFind.Close()
            End If
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: the file path, ext and ipgcnt must be known, and pbxPrevHt/pbxPrevWd
    ''' set, before show_preview runs, because show_preview reads all of them.
    ''' </summary>
    Private Sub frmPreviewPdf_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim strv() As String
            Call LoadApplicationIcon(Me)
            ' A root node tagged "LC" selects the other mode: blnlc becomes True, the properties
            ' button is disabled, strFileId is empty and the file path comes straight from the
            ' grid's "Path" column.
            If objMain.trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                blnlc = True
                tbtnProp.Enabled = False
            Else
                blnlc = False
            End If

            blnload = True
            ' The panel is sized from the form with fixed margins, and the picture box sits 4
            ' pixels inside the panel.
            Panel1.Width = Me.Width - 18
            Panel1.Height = Me.Height - 34

            pbxpreview.Width = Panel1.Width - 4
            pbxpreview.Height = Panel1.Height - 4
            AxVSPDFEditViewer.setActivationCode("YOUR_ACTIVATION_CODE", "licensee@company.example")

            If blnlc = False Then
                If blndisable = False Then
                    ' A grid item whose name ends in ".lnk" is previewed through the ID stored in
                    ' its "LinkTo" cell; any other item uses its own "ID" cell.
                    If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Name").ToString.ToLower.EndsWith(".lnk") = False Then
                        strFileId = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("ID")).ToString
                    Else
                        strFileId = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "LinkTo")
                    End If
                End If

                strfladrs = strflname
                ' strv is filled only when blnlc is False. Its second element is the path whose
                ' last segment becomes the file-name caption, and the caption code reads strv only
                ' in that same mode.
                strv = GetPath(Path.GetFileNameWithoutExtension(strfladrs), "N").Split(">")
            Else
                strFileId = ""
                strfladrs = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path"))
            End If

            ext = Path.GetExtension(strfladrs)

            If blndisable = True Then
                tbtnProp.Enabled = False
            End If
            ' A missing file shows message A44 and closes the form before any viewer or image work
            ' starts.
            If System.IO.File.Exists(strfladrs) = False Then
                XtraMessageBox.Show(Me, Message("A44"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
                Exit Sub
            End If

            If ext.ToLower = ".pdf" Then
                ' The current page counter is saved before the PDF load and written back after a
                ' successful load.
                Dim z As Integer = icntr
                AxVSPDFEditViewer.Visible = False

                Try
                    ' A return value of 0 is treated as success and gives the page count. Any
                    ' other value, or an exception, sets ipgcnt to -1, which closes the form with
                    ' message A165 further down.
                    If AxVSPDFEditViewer.Load(strfladrs, "") = 0 Then
                        ipgcnt = AxVSPDFEditViewer.pageCount
                        icntr = z
                    Else
                        ipgcnt = -1
                    End If
                Catch ex As Exception
                    ipgcnt = -1
                    Call WriteLog(ex.ToString)
                    If Show_Error Then
                        MsgBox(ex.ToString)
                    End If
                End Try

            Else
                ' TIFF pages are counted by EZTwain. Every other non-PDF file is treated as one
                ' page.
                If ext.ToLower = ".tif" Or ext.ToLower = ".tiff" Then
                    ipgcnt = EZTwain.DIB_GetFilePageCount(strfladrs)
                Else
                    ipgcnt = 1
                End If
            End If

            ' These are the fitting bounds show_preview uses: the picture box size less 30 pixels
            ' on each axis, with the form size kept alongside.
            pbxPrevHt = pbxpreview.Height - 30
            pbxPrevWd = pbxpreview.Width - 30
            formht = Me.Height
            formwd = Me.Width

            If ipgcnt = -1 Then
                XtraMessageBox.Show(Me, Message("A165"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
                Exit Sub
            End If

            ' The first display always starts in fit-to-screen mode rather than fit-to-width.
            blnFitScreen = True
            blnFitWidth = False
            show_preview()

            If blndisable = False Then

                If blnlc = False Then
                    ' Builds the list for next/previous picture navigation from every grid row
                    ' that has a thumbnail, storing the row's LinkTo value when present and its ID
                    ' otherwise.
                    For i As Integer = 0 To objMain.gvActiveView.RowCount - 1
                        If objMain.gvActiveView.GetRowCellValue(i, "Thumbnail") IsNot DBNull.Value Then
                            If objMain.gvActiveView.GetRowCellValue(i, "LinkTo") Is DBNull.Value Then
                                arrPictureFiles.Add(objMain.gvActiveView.GetRowCellValue(i, "ID"))
                            Else
                                arrPictureFiles.Add(objMain.gvActiveView.GetRowCellValue(i, "LinkTo"))
                            End If
                        End If
                    Next

                    If arrPictureFiles.Count = 1 Or blndisable = True Then
                        tbtnNextPict.Enabled = False
                        tbtnPrevPict.Enabled = False
                    End If

                    ' The buttons at either end of the list are disabled when the current file is
                    ' first or last. IndexOf returns -1 when the file is not in the list, so an
                    ' empty list also disables Next.
                    If arrPictureFiles.IndexOf(strFileId) = arrPictureFiles.Count - 1 Then
                        tbtnNextPict.Enabled = False
                    End If

                    If arrPictureFiles.IndexOf(strFileId) = 0 Then
                        tbtnPrevPict.Enabled = False
                    End If

                    ' ipic is looked up with only the file-name part of strFileId, so it matches
                    ' list entries stored without a directory.
                    ipic = arrPictureFiles.IndexOf(Path.GetFileName(strFileId))
                    tbtnFileName.Caption = "File: " + strv(1).Substring(strv(1).LastIndexOf("\") + 1)
                    tbtnFileName.Hint = strv(1).Substring(strv(1).LastIndexOf("\") + 1)

                    If blndisable = False Then
                        If ipic = 0 Then
                            tbtnPrevPict.Enabled = False
                        Else
                            tbtnPrevPict.Enabled = True
                        End If
                    End If
                End If

            Else
                ' With blndisable set, navigation is off and the caption comes from strv in normal
                ' mode, or from the full path in "LC" mode.
                If blnlc = False Then
                    tbtnFileName.Caption = "File: " + strv(1).Substring(strv(1).LastIndexOf("\") + 1)
                    tbtnFileName.Hint = strv(1).Substring(strv(1).LastIndexOf("\") + 1)
                Else
                    tbtnFileName.Caption = "File: " + strfladrs
                    tbtnFileName.Hint = strfladrs
                End If
                tbtnPrevPict.Enabled = False
                tbtnNextPict.Enabled = False
            End If

            Me.Text = strDVTitle + " - Document Preview"
            Panel1.Refresh()
            pbxpreview.Dock = DockStyle.Fill
            Me.Focus()
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Draws page icntr of the current file. For a PDF, icntr is 1-based (1..ipgcnt). For a TIFF it
    ''' is 0-based (0..ipgcnt-1), and the caption adds 1. For a successful PDF page the function
    ''' returns before the raster-image code runs.
    ''' </summary>
    Private Function show_preview()
        Try
            Call WaitCursor()
            Call OptimizeMemory()

            If ext.ToLower = ".pdf" Then
                ' A counter of 0 is moved to 1 so a PDF opens on its first page.
                If icntr = 0 Then
                    icntr = 1
                End If

                If icntr <= ipgcnt And icntr >= 1 Then
                    ' The file is reloaded only when the viewer holds a different file. Otherwise
                    ' just CurrentPage is moved, which keeps page turns cheap.
                    If AxVSPDFEditViewer.Filename <> strfladrs Then
                        If AxVSPDFEditViewer.Load(strfladrs, "") = 0 Then
                        Else
                            XtraMessageBox.Show(Me, Message("A193"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            AxVSPDFEditViewer.New()
                            tbstNoOfPage.Caption = "Page: " + (icntr).ToString + " of " + ipgcnt.ToString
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
                            Me.Focus()
                            Exit Function
                        End If
                    Else
                        AxVSPDFEditViewer.CurrentPage = icntr
                    End If

                    If blnFitWidth Then
                        AxVSPDFEditViewer.ZoomMode = VSPDFEditorX.TxVSZoomMode.eFitToWidth
                    Else
                        AxVSPDFEditViewer.ZoomMode = VSPDFEditorX.TxVSZoomMode.eFitToPage
                    End If

                    AxVSPDFEditViewer.enableDefaultShortcuts = False
                    AxVSPDFEditViewer.enableHyperlinks = True
                    AxVSPDFEditViewer.enablePopupWindows = True
                    pbxpreview.Visible = False
                    AxVSPDFEditViewer.Visible = True
                    AxVSPDFEditViewer.Width = Me.Width - 18
                    AxVSPDFEditViewer.Height = Me.Height - 91
                    AxVSPDFEditViewer.Dock = DockStyle.Fill
                    AxVSPDFEditViewer.Refresh()
                    tbstNoOfPage.Caption = "Page: " + (icntr).ToString + " of " + ipgcnt.ToString

                    ' Next/Last are disabled on the final page and First/Prev on page 1. For
                    ' example, with 5 pages and icntr = 5, only First and Prev stay enabled.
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
                    Exit Function
                End If
            Else
                If ext.ToLower = ".tif" Or ext.ToLower = ".tiff" Then
                    ' EZTwain is told which 0-based page to read before loading. The returned DIB
                    ' is converted to a DIB section and copied into a .NET Bitmap.
                    If icntr < ipgcnt And icntr >= 0 Then
                        Dim hdib, hbmp As IntPtr
                        EZTwain.DIB_SelectPageToLoad(icntr)
                        hdib = EZTwain.DIB_LoadFromFilename(strfladrs)

                        If Not hdib.Equals(IntPtr.Zero) Then
                            hbmp = EZTwain.DIB_ToDibSection(hdib)
                            img = System.Drawing.Bitmap.FromHbitmap(hbmp)

                            ' Bitmap.FromHbitmap makes its own copy, so the GDI bitmap is deleted
                            ' at once and the DIB is freed to avoid leaking native handles.
                            DeleteObject(hbmp)
                            hbmp = IntPtr.Zero

                            ' Now let's clean up
                            EZTwain.DIB_Free(hdib)
                        Else
                            ' A page that cannot be decoded shows message A157 and an empty
                            ' picture box, but the page caption and buttons still move to the
                            ' requested page, so the user can step past it.
                            XtraMessageBox.Show(Me, Message("A157"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            pbxpreview.Image = Nothing
                            tbstNoOfPage.Caption = "Page: " + (icntr + 1).ToString + " of " + ipgcnt.ToString
                            If icntr = ipgcnt - 1 Then
                                tbtnNextPg.Enabled = False
                                tbtnLastPg.Enabled = False
                            Else
                                tbtnNextPg.Enabled = True
                                tbtnLastPg.Enabled = True
                            End If

                            If icntr = 0 Then
                                tbtnPrevPg.Enabled = False
                                tbtnFirstPg.Enabled = False
                            Else
                                tbtnPrevPg.Enabled = True
                                tbtnFirstPg.Enabled = True
                            End If
                            Me.Focus()
                            Exit Function
                        End If
                    End If
                Else
                    Dim hdib As IntPtr = IntPtr.Zero

                    ' Only one-page files with one of these extensions are drawn here. A ".tiff"
                    ' file never reaches this branch because the TIFF branch above handles it.
                    If (ipgcnt = 1 And (ext.ToLower = ".jpg" Or ext.ToLower = ".gif" Or ext.ToLower = ".tif" Or ext.ToLower = ".bmp" Or ext.ToLower = ".png" Or ext.ToLower = ".jpeg" Or ext.ToLower = ".ico")) Then

                        If ext.ToLower = ".ico" Then
                            Dim objIcon As Icon = New Icon(strfladrs)
                            img = objIcon.ToBitmap
                        End If

                        ' The file is opened in a Using block and copied into a new Bitmap, so the
                        ' file handle is released and the file is not left locked. The previous
                        ' image is disposed unless the picture box is still showing it.
                        Dim oldImg As System.Drawing.Image = img
                        Using tmpImg As System.Drawing.Image = System.Drawing.Bitmap.FromFile(strfladrs)
                            img = New System.Drawing.Bitmap(tmpImg)
                        End Using
                        If oldImg IsNot Nothing AndAlso oldImg IsNot pbxpreview.Image Then
                            oldImg.Dispose()
                        End If
                    Else
                        ' Any other extension or page count shows message A157 and clears the
                        ' picture box.
                        XtraMessageBox.Show(Me, Message("A157"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        pbxpreview.Image = Nothing
                        tbstNoOfPage.Caption = "Page: " + (icntr + 1).ToString + " of " + ipgcnt.ToString
                        Me.Focus()
                        Exit Function
                    End If
                End If
            End If

            ' The image's original size is kept before any scaling.
            orgwd = img.Width
            orght = img.Height

            ' In fit-to-width mode, a wide image is scaled to pbxPrevWd and keeps its aspect
            ' ratio; both branches give the same height. For example, 1200x1600 with pbxPrevWd =
            ' 600 gives ratio 1.333, wd = 600 and ht = 800. The panel scrolls to show the rest.
            If blnFitWidth Then
                Panel1.AutoScroll = True
                If img.Width > pbxPrevWd Then
                    If img.Height > img.Width Then
                        ratio = img.Height / img.Width
                        wd = pbxPrevWd
                        ht = pbxPrevWd * ratio
                    Else
                        ratio = img.Width / img.Height
                        wd = pbxPrevWd
                        ht = pbxPrevWd / ratio
                    End If

                    pbxpreview.Visible = True
                    pbxpreview.Dock = DockStyle.None
                    AxVSPDFEditViewer.Visible = False

                    ' The box is made 18 pixels narrower when the scaled height exceeds the
                    ' visible area, and it is never shorter than pbxPrevHt + 30.
                    If ht > pbxPrevHt + 18 Then
                        pbxpreview.Width = pbxPrevWd + 12
                    Else
                        pbxpreview.Width = pbxPrevWd + 30
                    End If

                    If ht >= pbxPrevHt + 30 Then
                        pbxpreview.Height = ht + 10
                    Else
                        pbxpreview.Height = pbxPrevHt + 30
                    End If

                    img.RotateFlip(RotateFlipType.Rotate180FlipNone)
                    img.RotateFlip(RotateFlipType.Rotate180FlipNone)
                    pbxpreview.Image = img.GetThumbnailImage(wd, ht, AddressOf Thumbnailabort, IntPtr.Zero)

                Else
                    ' An image no wider than the area is shown at its natural size, with the same
                    ' box-sizing rules.
                    pbxpreview.Visible = True
                    pbxpreview.Dock = DockStyle.None
                    AxVSPDFEditViewer.Visible = False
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
                End If
            Else
                ' In fit-to-screen mode, the image is scaled down to fit both bounds and never
                ' enlarged. For example, a 1000x2000 portrait image with bounds 300x500 gives ht =
                ' 500, ratio = 2 and wd = 250, which fits. A 2000x1000 landscape image gives wd =
                ' 300 and ht = 150.
                pbxpreview.Dock = DockStyle.Fill
                pbxpreview.Visible = True
                pbxpreview.Dock = DockStyle.Fill
                Panel1.AutoScroll = False
                Dim newratio As Double
                If img.Height > img.Width Then  'portrait
                    If img.Height > pbxPrevHt Then
                        ht = pbxPrevHt
                    Else
                        ht = img.Height
                    End If

                    ratio = img.Height / img.Width
                    wd = ht / ratio

                    ' If fitting the height still leaves the width too wide, both sides are shrunk
                    ' by the width overflow ratio, so the aspect ratio is kept.
                    If wd > pbxPrevWd Then
                        newratio = wd / pbxPrevWd
                        wd = pbxPrevWd
                        ht = ht / newratio
                    End If
                Else 'landscape
                    If img.Width > pbxPrevWd Then
                        wd = pbxPrevWd
                    Else
                        wd = img.Width
                    End If
                    ratio = img.Width / img.Height
                    ht = wd / ratio

                    If ht > pbxPrevHt Then
                        newratio = ht / pbxPrevHt
                        ht = pbxPrevHt
                        wd = wd / newratio
                    End If
                End If

                pbxpreview.Refresh()
                AxVSPDFEditViewer.Visible = False
                pbxpreview.Width = pbxPrevWd
                pbxpreview.Height = pbxPrevHt
                img.RotateFlip(RotateFlipType.Rotate180FlipNone)
                img.RotateFlip(RotateFlipType.Rotate180FlipNone)
                pbxpreview.Image = img.GetThumbnailImage(wd, ht, AddressOf Thumbnailabort, IntPtr.Zero)
            End If

            ' After a raster image is shown, the PDF viewer is reset so it no longer holds a
            ' document.
            AxVSPDFEditViewer.New()
            tbstNoOfPage.Caption = "Page:          "
            If ext.ToLower = ".pdf" Then
                tbstNoOfPage.Caption = "Page: " + (icntr).ToString + " of " + ipgcnt.ToString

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
                ' For raster files, the 0-based counter is shown 1-based. For example, a 3-page
                ' TIFF at icntr = 2 shows "Page: 3 of 3" and disables Next and Last.
                tbstNoOfPage.Caption = "Page: " + (icntr + 1).ToString + " of " + ipgcnt.ToString

                If icntr = ipgcnt - 1 Then
                    tbtnNextPg.Enabled = False
                    tbtnLastPg.Enabled = False
                Else
                    tbtnNextPg.Enabled = True
                    tbtnLastPg.Enabled = True
                End If

                If icntr = 0 Then
                    tbtnPrevPg.Enabled = False
                    tbtnFirstPg.Enabled = False
                Else
                    tbtnPrevPg.Enabled = True
                    tbtnFirstPg.Enabled = True

                End If
            End If

            ' The size the image was scaled to is recorded, and zooming is re-enabled once a page
            ' has been drawn.
            newwd = wd
            newht = ht
            blnload = True
            blnfromOutside = False
            tbtnZoomIn.Enabled = True
            tbtnZoomOut.Enabled = True
            Call OptimizeMemory()
            pbxpreview.Refresh()
            Me.Focus()
        Catch ex As Exception
            ' A failure inside Bitmap.FromHbitmap is reported with the same message A157 used for
            ' other unreadable pages, before the usual logging.
            If ex.TargetSite.Name = "FromHbitmap" Then
                XtraMessageBox.Show(Me, Message("A157"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Call WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' The wait cursor set at the start is restored on every path, including the early Exit
            ' Function returns.
            Call DefaultCursorProf()
        End Try
    End Function

    ''' <summary>
    ''' Callback that GetThumbnailImage requires. With no Return statement it yields False.
    ''' </summary>
    Private Function Thumbnailabort() As Boolean

    End Function


End Class
End Namespace
