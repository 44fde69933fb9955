' Previews a file in one of two ways, chosen in every handler by the extension in ext: PDFs are
' shown in the AxVSPDFEditViewer control, and other files are loaded page by page through EZTwain
' into pbxpreview. PDF page counters run from 1 to ipgcnt, while other files run from 0 to ipgcnt
' - 1. The navigation buttons are enabled or disabled by comparing icntr with those ends. Printing
' a non-PDF file builds a DevExpress link whose CreateDetailArea handler renders each page through
' images. Each handler logs its exceptions with WriteLog and shows them only when Show_Error is
' set.
Option Strict Off
Option Explicit On
Imports System.io
Imports System.Threading
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Control
Imports DevExpress.XtraEditors
Namespace DranoLia
Partial Public Class frmPreviewPdf
    Inherits DevExpress.XtraEditors.XtraForm

    'To display the image in the pbximage at a particular page no.
    Private Sub tbtnLastPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnLastPg.ItemClick
        Try
            ' A PDF's last page is ipgcnt because its numbering starts at 1, while EZTwain pages
            ' start at 0, so for them the last page is ipgcnt - 1.
            If ext.ToLower = ".pdf" Then
                icntr = ipgcnt
            Else
                icntr = ipgcnt - 1
            End If
            ' Rotation is cleared, and fit-screen is selected unless fit-width is on, before the
            ' last page is drawn.
            introtate = 0
            If blnFitWidth = False Then
                blnFitScreen = True
            End If

            If ext.ToLower = ".pdf" Then
                ' The viewer's zoom is applied again to match blnFitWidth before it jumps to its
                ' last page.
                If blnFitWidth = True Then
                    AxVSPDFEditViewer.ViewerTool = VSPDFEditorX.TxVSViewerTool.vtZoom
                    AxVSPDFEditViewer.zoomMode = VSPDFEditorX.TxVSZoomMode.zmFitWidth
                Else
                    AxVSPDFEditViewer.ViewerTool = VSPDFEditorX.TxVSViewerTool.vtZoom
                    AxVSPDFEditViewer.zoomMode = VSPDFEditorX.TxVSZoomMode.zmFitPage
                End If
                AxVSPDFEditViewer.navigate(VSPDFEditorX.TxVSPDFPageNavigation.pnLastPage)
                ' Worked case: for a one-page PDF, icntr = 1 = ipgcnt, so all four navigation
                ' buttons end up disabled.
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


                ' For non-PDF files, Show_preview draws page icntr and Refresh forces pbxpreview
                ' to repaint.
                Show_preview()
                pbxpreview.Refresh()
            End If
            ' Focus goes back to the form, whose KeyUp handler maps the arrow keys to navigation.
            Me.Focus()
        Catch ex As Exception
            ' Errors are logged and the handler returns normally; a message box appears only when
            ' Show_Error is set.
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Renders page i as an Image: PDFs through the main form's AxVSPDFEditmain, other files
    ''' through EZTwain. If anything throws, the function falls off its end and returns Nothing.
    ''' </summary>
    Private Function images(ByVal i As Int32) As Image
        Try
            Dim sb As Graphics
            If ext.ToLower = ".pdf" Then
                objMain.AxVSPDFEditmain.printer.printWhat = VSPDFEditorX.TxVSPDFPrintWhat.pwCurrentPage
                Thread.Sleep(100)
                Dim dheight As Double
                Dim dwidth As Double
                ' getPageSize fills dwidth and dheight through its ByRef arguments. Multiplying by
                ' 96/72 converts them to pixels, so a 612 x 792 page becomes a bitmap of 816 x
                ' 1056.
                objMain.AxVSPDFEditmain.getPageSize(i, dwidth, dheight)
                Dim width As Int32 = dwidth * 96 / 72
                Dim height As Int32 = dheight * 96 / 72
                Dim hdc As IntPtr
                Dim LHdc As IntPtr
                Do
                    img = New System.Drawing.Bitmap(width, height)
                    sb = Graphics.FromImage(img)
                    Dim bursh As New SolidBrush(Color.White)
                    ' The bitmap is painted white first, so any area the PDF paint leaves
                    ' untouched prints white instead of transparent.
                    sb.FillRectangle(bursh, New Rectangle(0, 0, width, height))
                    Application.DoEvents()
                    ' GetHdc exposes the bitmap as a GDI device context for the ActiveX paint
                    ' call. The Graphics object cannot be used for GDI+ drawing until ReleaseHdc
                    ' gives the context back.
                    hdc = sb.GetHdc
                    Try
                        LHdc = hdc
                        Exit Do
                    Catch ex As Exception
                    End Try
                Loop
                ' Draws page i into the bitmap through the device context; the context is released
                ' before img is returned.
                objMain.AxVSPDFEditmain.paintPageToDc(LHdc, 1, 0, 0, 1, 0, 0, i)
                sb.ReleaseHdc(hdc)
                Return img
            Else
                ' The page must be selected before DIB_LoadFromFilename, so that the load reads
                ' page i of a multipage file.
                EZTwain.DIB_SelectPageToLoad(i)
                Hdib = EZTwain.DIB_LoadFromFilename(strfladrs)
                ' The DIB is turned into a GDI bitmap, and FromHbitmap copies it into a managed
                ' Image. Both native handles are then freed, while img stays usable.
                Dim hBitmap As IntPtr = EZTwain.DIB_ToDibSection(Hdib)
                img = Drawing.Image.FromHbitmap(hBitmap)
                ' h and w are set from the loaded page; the print handler reads them right after
                ' calling images.
                h = img.Height
                w = img.Width
                DeleteObject(hBitmap)
                EZTwain.DIB_Free(Hdib)
                Return img
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Builds the print document. An icon becomes a single centered brick. For other files, each
    ''' page becomes one brick, scaled to fit the printable area with its aspect ratio kept,
    ''' centered, and moved down by i page heights.
    ''' </summary>
    Private Sub myLink_CreateDetailArea(ByVal sender As System.Object, ByVal e As DevExpress.XtraPrinting.CreateAreaEventArgs) Handles myLink.CreateDetailArea
        Try
            Dim iStartPg As Integer = 0
            Dim rectSource As RectangleF = New RectangleF(New PointF(0, 0), New SizeF(w, h))
            If ext.ToLower = ".ico" Then
                Dim ibrick As ImageBrick
                ibrick = New ImageBrick()
                ' Icons are read directly from strfladrs instead of through images. Centering uses
                ' the icon bitmap's own size, while the drawn size stays orgwd by orght.
                Dim thisicon As New Icon(strfladrs)
                img = thisicon.ToBitmap()
                ibrick.Image = img
                ibrick.Rect = rectSource
                Dim rectDest As New RectangleF(New PointF(0, 0), New SizeF(orgwd, orght))
                ibrick.BorderColor = Color.Empty
                rectDest.X = (e.Graph.ClientPageSize.Width - img.Width) / 2
                rectDest.Y = (e.Graph.ClientPageSize.Height - img.Height) / 2
                e.Graph.DrawBrick(ibrick, rectDest)
                ibrick = Nothing
                Exit Sub
            Else
                Dim ibrick As ImageBrick
                Dim ied As Int32 = 0
                ' The loop range follows the same 1-based PDF and 0-based EZTwain numbering used
                ' elsewhere in this form.
                If ext.ToLower = ".pdf" Then
                    iStartPg = 1
                    ied = ipgcnt
                Else
                    iStartPg = 0
                    ied = ipgcnt - 1
                End If
                For i As Integer = iStartPg To ied
                    ibrick = New ImageBrick()
                    ibrick.Image = images(i)
                    ' images(i) has just set w and h to this page's own size.
                    ibrick.Rect = New RectangleF(New PointF(0, 0), New SizeF(w, h))
                    Dim rectDest As New RectangleF(New PointF(0, 0), New SizeF(w, h))
                    Dim picWidth As Single = rectDest.Width
                    Dim picHeight As Single = rectDest.Height
                    ibrick.BorderColor = Color.Empty
                    ' Scaling happens only when the page is wider or taller than the printable
                    ' area; smaller pages print at their own size.
                    If (rectDest.Width > e.Graph.ClientPageSize.Width) Or (rectDest.Height > e.Graph.ClientPageSize.Height) Then
                        ' Wider pages start at full width, and taller ones at full height. The
                        ' other side follows from the ratio, and the first side shrinks by 2 until
                        ' both fit. Example: 2000 x 1800 in a 750 x 600 area gives 750 x 675,
                        ' which shrinks to 666 x 599.4.
                        If rectDest.Width > rectDest.Height Then
                            picWidth = e.Graph.ClientPageSize.Width
                            picHeight = picWidth * (rectDest.Height / rectDest.Width)
                            Do While (picHeight > e.Graph.ClientPageSize.Height)
                                picWidth = picWidth - 2
                                picHeight = picWidth * (rectDest.Height / rectDest.Width)
                            Loop
                        Else
                            picHeight = e.Graph.ClientPageSize.Height
                            picWidth = picHeight * (rectDest.Width / rectDest.Height)
                            Do While (picWidth > e.Graph.ClientPageSize.Width)
                                picHeight = picHeight - 2
                                picWidth = picHeight * (rectDest.Width / rectDest.Height)
                            Loop
                        End If
                    End If
                    ' dx and gy center the page in the printable area. gy is added to i times the
                    ' page height, so each page falls on its own printed page.
                    Dim dx As Integer = (e.Graph.ClientPageSize.Width - picWidth) / 2
                    Dim gy As Integer = (e.Graph.ClientPageSize.Height - picHeight) / 2
                    e.Graph.DrawBrick(ibrick, New RectangleF(New PointF(dx, i * e.Graph.ClientPageSize.Height + gy), New SizeF(picWidth, picHeight)))
                    ibrick = Nothing
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub tbtnprint_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnprint.ItemClick
        Try
            ' PDFs print straight from the viewer through its print dialog with custom pages;
            ' nothing below runs for them.
            If ext.ToLower = ".pdf" Then
                AxVSPDFEditViewer.printer.printWhat = VSPDFEditorX.TxVSPDFPrintWhat.pwCustomPages
                AxVSPDFEditViewer.printer.printWithDialog()
            Else
                ' With no image in pbxpreview there is nothing to print.
                If pbxpreview.Image Is Nothing Then
                    Exit Sub
                End If
                ' Removing the old link keeps a single link, so Links(0) is always the one built
                ' here.
                If PrintingSystem1.Links.Count <> 0 Then
                    PrintingSystem1.Links.Remove(PrintingSystem1.Links(0))
                End If

                If ext.ToLower = ".pdf" Then
                    ipgcnt = objMain.AxVSPDFEditmain.pageCount
                Else
                    ipgcnt = EZTwain.DIB_GetFilePageCount(strfladrs)
                End If
                myLink = New DevExpress.XtraPrinting.Link()
                PrintingSystem1.Links.Add(myLink)
                myLink.Margins.Bottom = 0
                myLink.Margins.Top = 0
                myLink.Margins.Right = 0
                myLink.Margins.Left = 0
                ' The margins end as the printing system's minimum margins, which overwrite the
                ' zeros just set.
                myLink.Margins = PrintingSystem1.PageSettings.MinMargins
                PrintingSystem1.PreviewFormEx.SaveState = False
                ' SaveState is turned off, and the preview form is given fixed bounds and a
                ' centered start position.
                CType(PrintingSystem1.PreviewFormEx, System.Windows.Forms.Form).SetDesktopBounds(300, 0, 515, 656)
                CType(PrintingSystem1.PreviewFormEx, System.Windows.Forms.Form).StartPosition = FormStartPosition.CenterScreen
                ' Page setup runs before CreateDocument, so the paper chosen there sets the
                ' ClientPageSize that CreateDetailArea scales to.
                PrintingSystem1.ExecCommand(DevExpress.XtraPrinting.PrintingSystemCommand.PageSetup)
                PrintingSystem1.Links(0).CreateDocument()
                PrintingSystem1.Links(0).ShowPreview()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the document whenever the page settings change, so the bricks are laid out again
    ''' for the new size. This relies on Links(0) having been added by the print handler; otherwise
    ''' the exception is logged.
    ''' </summary>
    Private Sub PrintingSystem1_PageSettingsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintingSystem1.PageSettingsChanged
        Try
            PrintingSystem1.Links(0).CreateDocument()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub frmPreviewPdf_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' Right and Left move between pictures only while blndisable and blnlc are both False.
            ' Up and Down change pages regardless of those flags.
            If (e.KeyCode = Keys.Right And blndisable = False And blnlc = False) Then
                Next_Pic()
            ElseIf (e.KeyCode = Keys.Left And blndisable = False And blnlc = False) Then
                Prev_Pic()
            ElseIf e.KeyCode = Keys.Up Then
                Next_pg()
            ElseIf e.KeyCode = Keys.Down Then
                Prev_pg()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub pbxpreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxpreview.Click
        Try
            ' The hand cursor shows the picture can be dragged; the Leave handler restores the
            ' default cursor.
            pbxpreview.Cursor = Cursors.Hand
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub pbxpreview_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles pbxpreview.KeyUp
        Try
            ' Uses the same key mapping as the form's KeyUp handler, so navigation works whichever
            ' control has focus.
            If (e.KeyCode = Keys.Right And blndisable = False And blnlc = False) Then
                Next_Pic()
            ElseIf (e.KeyCode = Keys.Left And blndisable = False And blnlc = False) Then
                Prev_Pic()
            ElseIf e.KeyCode = Keys.Up Then
                Next_pg()
            ElseIf e.KeyCode = Keys.Down Then
                Prev_pg()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub pbxpreview_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxpreview.Leave
        Try
            pbxpreview.Cursor = Me.DefaultCursor
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub pbxpreview_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxpreview.MouseDown
        Try
            ' The point the drag starts from; MouseUp scrolls the panel by the distance moved.
            If (e.Button = Windows.Forms.MouseButtons.Left) Then PanStartPt = e.Location
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub pbxpreview_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxpreview.MouseUp
        Try
            If (e.Button = Windows.Forms.MouseButtons.Left) Then

                ' AutoScrollPosition reads back as negative values but is set with positive ones,
                ' hence the subtraction. Example: scrolled to Y = 100 (read as -100), a drag from
                ' y 200 to y 170 gives dy = 30 and a new Y of 130.
                Dim dx As Integer = PanStartPt.X - e.X
                Dim dy As Integer = PanStartPt.Y - e.Y
                Panel1.AutoScrollPosition = New Point(dx - Panel1.AutoScrollPosition.X, dy - Panel1.AutoScrollPosition.Y)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnSearch_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSearch.ItemClick
        Try
            ' blnfrmfind ensures only one find form is created; later clicks just show and focus
            ' it again.
            If blnfrmfind = False Then
                objFrmFind = New frmpdfFind(True, Me)
                objFrmFind.TopMost = True
                objFrmFind.Owner = Me
                blnfrmfind = True
            End If
            objFrmFind.Show()
            objFrmFind.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the caption, icntr and the navigation buttons in step whenever the viewer changes
    ''' page, including after the navigate call in tbtnLastPg.
    ''' </summary>
    Private Sub AxVSPDFEditViewer_OnPageChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxVSPDFEditViewer.OnPageChange
        Try
            tbstNoOfPage.Caption = "Page: " & AxVSPDFEditViewer.CurrentPage.ToString & " of " & ipgcnt.ToString
            icntr = AxVSPDFEditViewer.CurrentPage
            If AxVSPDFEditViewer.CurrentPage = ipgcnt Then
                tbtnNextPg.Enabled = False
                tbtnLastPg.Enabled = False
            Else
                tbtnNextPg.Enabled = True
                tbtnLastPg.Enabled = True
            End If
            If AxVSPDFEditViewer.CurrentPage = 1 Then
                tbtnPrevPg.Enabled = False
                tbtnFirstPg.Enabled = False
            Else
                tbtnPrevPg.Enabled = True
                tbtnFirstPg.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub btnPgLytCont_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPgLytCont.ItemClick
        Try
            ' Continuous mode shows the pages as one scrolling strip.
            AxVSPDFEditViewer.viewMode = VSPDFEditorX.TxVSViewMode.vmContinuous
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub btnPglytSingle_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPglytSingle.ItemClick
        Try
            ' Single-page mode shows one page at a time.
            AxVSPDFEditViewer.viewMode = VSPDFEditorX.TxVSViewMode.vmSinglePage
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub tbtnProp_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnProp.ItemClick
        Try
            ' Properties cannot be opened while blndisable is set.
            If blndisable = True Then
                Exit Sub
            End If
            ' hstfrmedit holds one edit form per strFileId: a new form is built from the grid row
            ' whose ID matches, and if one already exists it is activated instead.
            If Not hstfrmedit.Contains(strFileId) Then
                Dim row As Integer = objMain.gvActiveView.LocateByValue(0, objMain.gvActiveView.Columns("ID"), strFileId)
                Dim newfrmeditID As New frmEditCabinetFolder(objMain.gvActiveView.GetDataRow(row), True)
                hstfrmedit.Add(strFileId, newfrmeditID)
                ' The name becomes read-only when LinkTo on the grid's focused row is not null.
                If Not IsDBNull(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "LinkTo")) Then
                    newfrmeditID.txtName.Properties.ReadOnly = True
                End If
                newfrmeditID.Show()
                ' The tab index is set after Show, so the form opens on its second tab.
                newfrmeditID.tabctrlNew.SelectedTabPageIndex = 1
            Else
                hstfrmedit(strFileId).activate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
