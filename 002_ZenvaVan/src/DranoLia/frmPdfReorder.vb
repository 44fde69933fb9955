' Lets the user move one page of an open PDF to another position, validating both page numbers
' against the page count given at construction. The constructor flag picks which viewer control
' receives the move: the main form's control or the editor form's control. Spin-editor change
' handlers do nothing until Load sets blnload, then enable Apply or show messages. Apply checks
' both values again before calling movePage and records success in blnapply. OK reuses Apply and
' closes only once a move has succeeded, and closing clears the editor form's reorder flag.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Namespace DranoLia
Public Class frmPdfReorder
    ''' <summary>
    ''' Total pages in the document; it is the upper bound for both spin editors and every range
    ''' check.
    ''' </summary>
    Dim ipagecnt As Integer
    ''' <summary>
    ''' Gates validation in the change handlers so values assigned before Load raise no messages.
    ''' </summary>
    Dim blnload As Boolean = False
    ''' <summary>
    ''' Set after any successful move and never reset, so OK closes even if a later Apply is
    ''' rejected.
    ''' </summary>
    Dim blnapply As Boolean
    ''' <summary>
    ''' True sends moves to the main form's viewer, False sends them to the editor form's viewer.
    ''' </summary>
    Dim blnFromMain As Boolean
    ''' <summary>
    ''' Leaves the page count at 0 and the target at the editor viewer.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' blnMain defaults to False, so callers that omit it target the editor form.
    ''' </summary>
    Public Sub New(ByVal ipgcnt As Integer, Optional ByVal blnMain As Boolean = False)

        ' This call is required by the Windows Form Designer. 

        InitializeComponent()
        ipagecnt = ipgcnt
        blnFromMain = blnMain
    End Sub
    Private Sub spnFrom_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnFrom.EditValueChanged
        Try
            If blnload Then
                ' A valid source clears the preview, because it may show a different page, and
                ' lets the user apply again.
                If spnFrom.EditValue <= ipagecnt Then
                    pbxFrom.EditValue = Nothing
                    btnApply.Enabled = True
                Else

                    XtraMessageBox.Show(Me, Message("A208"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    spnFrom.Focus()
                End If
                ' Checked separately from the upper bound, so 0 with 5 pages both enables Apply
                ' and shows a message.
                If spnFrom.EditValue < 1 Then
                    XtraMessageBox.Show(Me, Message("A200"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    spnFrom.Focus()
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub
    Private Sub spnto_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnto.EditValueChanged
        Try
            If blnload Then
                ' Same pattern as the source handler, but the target has no preview to clear.
                If spnto.EditValue <= ipagecnt Then
                    btnApply.Enabled = True
                Else
                    XtraMessageBox.Show(Me, Message("A208"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    spnto.Focus()
                End If
                If spnto.EditValue < 1 Then
                    XtraMessageBox.Show(Me, Message("A200"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    spnFrom.Focus()
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Try
            ' Compares the text forms, so a source and target of 3 and 3 show a message and
            ' nothing moves, leaving Apply enabled.
            If spnFrom.EditValue.ToString = spnto.EditValue.ToString Then

                XtraMessageBox.Show(Me, Message("A209"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            ElseIf spnto.EditValue > ipagecnt Then
                XtraMessageBox.Show(Me, Message("A208"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                spnto.Focus()
                Exit Sub
            ElseIf spnto.EditValue < 1 Then
                XtraMessageBox.Show(Me, Message("A200"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                spnto.Focus()
                Exit Sub
            ElseIf spnFrom.EditValue > ipagecnt Then
                XtraMessageBox.Show(Me, Message("A208"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                spnFrom.Focus()
                Exit Sub
            ElseIf spnFrom.EditValue < 1 Then
                XtraMessageBox.Show(Me, Message("A200"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                spnFrom.Focus()
                Exit Sub
            End If
            If blnFromMain Then
                ' Values are converted with CInt because EditValue is an Object and movePage takes
                ' integers.
                objMain.AxVSPDFEditmain.movePage(CInt(spnFrom.EditValue), CInt(spnto.EditValue))
            Else
                frmobjpdfeditor.AxVSPDFEdit1.movePage(CInt(spnFrom.EditValue), CInt(spnto.EditValue))
            End If

            ' Clearing the preview and disabling Apply stops the same move from being repeated
            ' until a value changes.
            pbxFrom.EditValue = Nothing
            blnapply = True
            btnApply.Enabled = False
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            ' An enabled Apply means a change is pending, so it is applied first and the form
            ' closes only if blnapply is True.
            If btnApply.Enabled Then
                btnApply_Click(sender, e)
                If blnapply Then
                    Me.Close()
                End If
            Else
                ' Nothing is pending, so the form closes without moving anything.
                Me.Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Renders page i of the editor viewer into a new bitmap sized from the page's point
    ''' dimensions, or returns Nothing on any failure.
    ''' </summary>
    Private Function createThumbnail_pdf(ByVal i As Integer) As System.Drawing.Bitmap
        Dim gr As System.Drawing.Graphics
        Try

            ' Pauses briefly before the page size is read from the viewer.
            System.Threading.Thread.Sleep(100)

            Dim Width As Double
            Dim Height As Double
            frmobjpdfeditor.AxVSPDFEdit1.getPageSize(i, Width, Height) 'Returns the width and height of the selected page in points
            ' Sets the control's print selection before the page is painted.
            frmobjpdfeditor.AxVSPDFEdit1.printer.printWhat = 1
            Dim ScaledWidth As Integer = frmobjpdfeditor.AxVSPDFEdit1.PointsToPixels(Width)
            Dim ScaledHeight As Integer = frmobjpdfeditor.AxVSPDFEdit1.PointsToPixels(Height)
            Dim myBitmap As System.Drawing.Bitmap

            Dim scaledDC As IntPtr
            Dim ipt As IntPtr
            ' The handle is kept whole, so no conversion can fail and the loop ends after its first
            ' bitmap.
            While (1)
                ' The bitmap is filled white so areas the page painter leaves untouched appear as
                ' paper rather than transparent.
                myBitmap = New System.Drawing.Bitmap(ScaledWidth, ScaledHeight)
                gr = System.Drawing.Graphics.FromImage(myBitmap)
                Dim fillBrush As New System.Drawing.SolidBrush(System.Drawing.Color.White)

                gr.FillRectangle(fillBrush, New System.Drawing.Rectangle(0, 0, ScaledWidth, ScaledHeight))

                ' Pumps pending window messages before the device context is taken from the
                ' graphics object.
                System.Windows.Forms.Application.DoEvents()
                ipt = gr.GetHdc()
                Try
                    scaledDC = ipt
                    Exit While
                Catch ex As Exception

                End Try
            End While
            frmobjpdfeditor.AxVSPDFEdit1.paintPageToDc(scaledDC, 1, 0, 0, 1, 0, 0, i) 'Draws the rasterised page to thehdc, a CDC pointer havinga DPI of (PRINTDPI)TIMES one
            ' The handle must be released before gr is disposed in Finally, and this line runs
            ' first.
            gr.ReleaseHdc(ipt)
            OptimizeMemory()
            ' The caller owns the returned bitmap; only the Graphics object is disposed here.
            Return myBitmap
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString())
            End If
            Return Nothing
        Finally
            gr.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Same rendering steps as createThumbnail_pdf, but it reads the page size from the main form's
    ''' viewer and paints from it.
    ''' </summary>
    Private Function createThumbnail_pdf_Main(ByVal i As Integer) As System.Drawing.Bitmap
        Dim gr As System.Drawing.Graphics
        Try

            System.Threading.Thread.Sleep(100)

            Dim Width As Double
            Dim Height As Double
            objMain.AxVSPDFEditmain.getPageSize(i, Width, Height) 'Returns the width and height of the selected page in points
            objMain.AxVSPDFEditmain.printer.printWhat = 1
            Dim ScaledWidth As Integer = objMain.AxVSPDFEditmain.PointsToPixels(Width)
            Dim ScaledHeight As Integer = objMain.AxVSPDFEditmain.PointsToPixels(Height)
            Dim myBitmap As System.Drawing.Bitmap
            Dim scaledDC As IntPtr
            Dim ipt As IntPtr
            While (1)
                myBitmap = New System.Drawing.Bitmap(ScaledWidth, ScaledHeight)
                gr = System.Drawing.Graphics.FromImage(myBitmap)
                Dim fillBrush As New System.Drawing.SolidBrush(System.Drawing.Color.White)

                gr.FillRectangle(fillBrush, New System.Drawing.Rectangle(0, 0, ScaledWidth, ScaledHeight))

                System.Windows.Forms.Application.DoEvents()
                ipt = gr.GetHdc()
                Try
                    scaledDC = ipt
                    Exit While
                Catch ex As Exception

                End Try
            End While
            ' Paints page i into the bitmap's device context at the origin.
            objMain.AxVSPDFEditmain.paintPageToDc(scaledDC, 1, 0, 0, 1, 0, 0, i) 'Draws the rasterised page to thehdc, a CDC pointer havinga DPI of (PRINTDPI)TIMES one
            gr.ReleaseHdc(ipt)
            OptimizeMemory()
            Return myBitmap
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString())
            End If
            Return Nothing
        Finally
            gr.Dispose()
        End Try

    End Function
    Private Sub frmPdfReorder_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Cleared on every close, whichever viewer was the target, so the editor form can open
            ' the dialog again.
            frmobjpdfeditor.blnfrmReorder = False
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub frmPdfReorder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Set before the bounds are assigned, so any change raised from here on is validated;
            ' changes made during InitializeComponent are not.
            blnload = True

            ' Limits the spinners to pages 1 through the page count, while the handlers still
            ' check values typed into them.
            spnFrom.Properties.MaxValue = ipagecnt
            spnto.Properties.MaxValue = ipagecnt
            spnFrom.Properties.MinValue = 1
            spnto.Properties.MinValue = 1
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub hylPrev_OpenLink(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hylPrev.OpenLink
        Try
            ' The preview renders only for a source page from 1 to the page count.
            If spnFrom.EditValue <= ipagecnt AndAlso spnFrom.EditValue >= 1 Then
                If blnFromMain Then
                Else
                    ' Renders the source page from the editor viewer into the picture box.
                    pbxFrom.EditValue = createThumbnail_pdf(spnFrom.EditValue)
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub
End Class
End Namespace
