' Part of a scanner form that pulls pages from a TWAIN source through GdPicture and saves each
' page as a temporary image file in the chosen format. It records one document row and one page
' row per kept page, each with a PNG thumbnail, in the dsscan dataset shown by dvScan. SimpleScan
' drives the flow: it picks the file name template and transfer mode from cmbFileFormat, opens the
' source, and applies the setting helpers only when the scanner's own UI is hidden. The helpers
' read the single-scan combos when rdgScanner index is 0 and the batch (cmbBat*) combos otherwise.
' AddComboItems fills the combos whose item order every Select Case here depends on, while
' ipagecnt, iRvrsPgCnt and ireverse carry page counting across loop passes and across calls.
Imports DevExpress.XtraGrid.Views.Grid
Imports System.IO
Imports DevExpress.XtraEditors
Imports GdPicture
Imports OpenDialog
Imports DevExpress.XtraBars
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Scans one document. It adds a single Master row, then loops taking images from the TWAIN
    ''' source and adds one Child row per kept page, until the source has no more transfers and the
    ''' user picks done. The Finally block resets the viewer and closes the source and source
    ''' manager on every exit path, including a failed open or an exception.
    ''' </summary>
    Private Sub SimpleScan()
        ' Holds the follow-up dialog's choice: 1 scan more, 2 scan reverse side, 3 done. It is
        ' declared outside the loop, so an OK result with no flag set keeps the value from the
        ' previous pass (0 on the first pass), and scanning then continues as front side.
        Dim action As Integer
        Try
            ' arr is the path list that ThumbnailCreate indexes, so it is emptied to keep paths
            ' from an earlier scan out of this one.
            arr.Clear()
            ' Indices 0 and 1 are the two TIFF entries in the lists AddComboItems builds. Both
            ' turn on multi-transfer and multipage TIFF writing. In append mode with a PDF target,
            ' index 0 is the only item (the PDF entry), so it also takes this branch.
            If cmbFileFormat.SelectedIndex = 0 _
                OrElse cmbFileFormat.SelectedIndex = 1 Then
                oGdPictureImaging.TwainSetMultiTransfer(True)
                oGdPictureImaging.TiffOpenMultiPageForWrite(True)
                ' The {0} placeholder is filled with the running page number. For example, page 3
                ' gives "_tmpScan3.tif".
                strfilename = "_tmpScan{0}.tif"
            ElseIf cmbFileFormat.SelectedIndex = 2 Then
                ' Index 2 still writes .tif temp files and keeps multi-transfer on, so it loops
                ' like the TIFF formats.
                oGdPictureImaging.TwainSetMultiTransfer(True)
                strfilename = "_tmpScan{0}.tif"
            ElseIf cmbFileFormat.SelectedIndex = 3 Then
                strfilename = "_tmpScan{0}.jpg"
                ' JPEG, BMP and PNG (indices 3–5) turn multi-transfer off. The loop then saves
                ' only the first acquired page and exits (see the check after the image is
                ' released).
                oGdPictureImaging.TwainSetMultiTransfer(False)


            ElseIf cmbFileFormat.SelectedIndex = 4 Then
                strfilename = "_tmpScan{0}.bmp"
                oGdPictureImaging.TwainSetMultiTransfer(False)


            ElseIf cmbFileFormat.SelectedIndex = 5 Then
                strfilename = "_tmpscan{0}.png"
                oGdPictureImaging.TwainSetMultiTransfer(False)

            End If
            ' iDocucnt is fixed at 1. The same id ties the Master row to every Child row added in
            ' the loop.
            iDocucnt = 1
            Dim drow As DataRow = dsscan.Tables("Master").NewRow
            drow("DocId") = iDocucnt
            drow("DocName") = txtSimFlNm.Text.Trim
            drow("OrderId") = iDocucnt
            dsscan.Tables("Master").Rows.Add(drow)
            ' Stores profile details for document id "1" from the name, folder, section and
            ' description fields, marked NotdoOCRImport.
            PropProfSim.setFiledetailsprofiledata(iDocucnt.ToString, txtSimFlNm.Text.Trim, strfolderid, lkpSimSection.EditValue, txtSimDesc.EditValue, "", ProfileProperties.OCRProf.NotdoOCRImport)
            ' The source opens with this form as parent window. If the open fails, the outer Else
            ' shows the Message("A35") text and no pages are scanned, but the Master row added
            ' above stays in the table.
            Dim sts As Boolean = oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner)
            If sts Then
                ' Explicit brightness, paper, resolution and mode settings are sent only when the
                ' scanner UI is hidden. With the UI shown, auto size is turned on and the other
                ' choices are left to the source's own dialog.
                If Not chkScanUI.Checked Then


                    ' Auto size is switched off before setpapersize runs, so the selected paper
                    ' size governs the scan area.
                    oGdPictureImaging.TwainSetAutoSize(False)


                    setBrit_cont_thresh()
                    setpapersize()

                    setresolution()

                    setscanmode()
                Else
                    oGdPictureImaging.TwainSetAutoSize(True)

                End If
                If chkScanUI.Checked Then
                    oGdPictureImaging.TwainSetHideUI(False)
                Else
                    oGdPictureImaging.TwainSetHideUI(True)
                End If
                If chkDplx.Checked Then
                    oGdPictureImaging.TwainEnableDuplex(True)
                Else
                    oGdPictureImaging.TwainEnableDuplex(False)
                End If

                ' Feeder selection, auto feed and auto scan are always switched together, on or
                ' off, from blnfeeder.
                If blnfeeder Then
                    oGdPictureImaging.TwainSelectFeeder(True)
                    oGdPictureImaging.TwainSetAutoFeed(True)
                    oGdPictureImaging.TwainSetAutoScan(True)
                Else
                    oGdPictureImaging.TwainSelectFeeder(False)
                    oGdPictureImaging.TwainSetAutoFeed(False)
                    oGdPictureImaging.TwainSetAutoScan(False)
                End If

                If chkAutoDeskew.Checked = True Then
                    oGdPictureImaging.TwainSetAutomaticDeskew(True)
                Else
                    oGdPictureImaging.TwainSetAutomaticDeskew(False)
                End If

                ' The flag is inverted: a checked box hides the source's progress indicators.
                If chkHdIndi.Checked = True Then
                    oGdPictureImaging.TwainSetIndicators(False)
                Else
                    oGdPictureImaging.TwainSetIndicators(True)
                End If

                ' Black-and-white pixel type is forced only for format index 0. In append mode
                ' this happens only when the target ends in tif or tiff, so appending to a PDF
                ' keeps the source's pixel type even though index 0 is selected.
                If blnApndFlg Then
                    If strsaveto.ToLower.EndsWith("tif") = True OrElse strsaveto.ToLower.EndsWith("tiff") = True Then
                        If cmbFileFormat.SelectedIndex = 0 Then
                            oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwainPixelBW)
                        End If
                    Else

                    End If
                Else
                    If cmbFileFormat.SelectedIndex = 0 Then
                        oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwainPixelBW)
                    End If

                End If

                ' Each pass acquires one image. The loop repeats while blnresponse is True, which
                ' is set at the end of the pass from the source state and the user's dialog
                ' choice.
                Do
                    ' A zero id means no image was acquired. The matching Else shows the message
                    ' and leaves the loop without asking for more pages.
                    m_imageid = oGdPictureImaging.TwainAcquireToGdPictureImage(Me.Handle)
                    If Not m_imageid = 0 Then
                        ' The negative option is applied before the blank test and before saving,
                        ' so both see the inverted image.
                        ScanPref(m_imageid)
                        Dim bprint As Boolean = False

                        ' bprint decides whether the page is kept. With skip-blank unchecked every
                        ' page is kept. Otherwise IsBlank is called with the spnBlnkPg value as
                        ' its second argument.
                        If Not chkSkpBlnkPg.Checked Then
                            bprint = True
                        Else
                            If oGdPictureImaging.IsBlank(m_imageid, spnBlnkPg.Value) = False Then
                                bprint = True
                            Else
                                bprint = False
                            End If
                        End If
                        If bprint = True Then
                            ' Front pages advance ipagecnt and reverse-side pages advance
                            ' iRvrsPgCnt. The file number is their sum, so files from both passes
                            ' get distinct names. For example, after 3 front pages the first
                            ' reverse page is "_tmpScan4.tif".
                            If ireverse = 1 Then
                                iRvrsPgCnt += 1
                            Else
                                ipagecnt += 1
                            End If
                            Dim strdocname As String = String.Format(strfilename, ipagecnt + iRvrsPgCnt)
                            ' Each format index chooses the save call. TIFF saves also record the
                            ' compression in icompression (1 for CCITT4, 0 for LZW). JPEG, BMP and
                            ' PNG leave icompression as it was.
                            Select Case cmbFileFormat.SelectedIndex
                                Case 0
                                    ' Both append branches save the same CCITT4 TIFF, so a PDF
                                    ' target still gets one TIFF temp file per page.
                                    If blnApndFlg Then
                                        If strsaveto.ToLower.EndsWith("pdf") = True Then

                                            ' CCITT Group 4 is a bilevel compression, which
                                            ' matches the black-and-white pixel type set for index
                                            ' 0.
                                            oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & strdocname, TiffCompression.TiffCompressionCCITT4)
                                            icompression = 1
                                        ElseIf strsaveto.ToLower.EndsWith("tiff") = True OrElse strsaveto.ToLower.EndsWith("tif") = True Then
                                            oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & strdocname, TiffCompression.TiffCompressionCCITT4)
                                            icompression = 1

                                        End If
                                    Else
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & strdocname, TiffCompression.TiffCompressionCCITT4)
                                        icompression = 1

                                    End If


                                Case 1
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & strdocname, TiffCompression.TiffCompressionLZW)
                                    icompression = 0

                                Case 2
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & strdocname, TiffCompression.TiffCompressionLZW)
                                    icompression = 0
                                Case 3
                                    oGdPictureImaging.SaveAsJPEG(m_imageid, strScanFolderName & strdocname)
                                Case 4
                                    oGdPictureImaging.SaveAsBMP(m_imageid, strScanFolderName & strdocname)
                                Case 5
                                    oGdPictureImaging.SaveAsPNG(m_imageid, strScanFolderName & strdocname)


                            End Select


                            ' One Child row is added per kept page. It is linked to the Master row
                            ' through DocId.
                            drow = dsscan.Tables("Child").NewRow
                            drow("DocId") = iDocucnt
                            ' For reverse pages, OrderId places each back side just after its
                            ' front. Example with 3 front pages (OrderId 1, 2, 3): the reverse
                            ' pass yields 3-1+1.5=3.5, then 2.5, then 1.5. So a flipped stack, fed
                            ' last sheet first, interleaves correctly. A reverse page beyond the
                            ' front count, such as the 4th, gets 3+(4-3)=4.
                            If ireverse = 1 Then
                                ' Both branches take PageId from dvScan.GetMaxPageId. It is read
                                ' before this row is added to the table.
                                drow("PageId") = dvScan.GetMaxPageId
                                If iRvrsPgCnt <= ipagecnt Then
                                    drow("OrderId") = (ipagecnt - iRvrsPgCnt) + 1.5
                                Else
                                    drow("OrderId") = (ipagecnt + (iRvrsPgCnt - ipagecnt))
                                End If

                            Else
                                drow("PageId") = dvScan.GetMaxPageId
                                drow("OrderId") = ipagecnt
                            End If
                            drow("FileName") = strScanFolderName & strdocname
                            ' A picwd by picht thumbnail with a transparent background is made
                            ' from the acquired image. It is converted to a Bitmap and PNG-encoded
                            ' into the row's img column. The thumbnail's GdPicture image is
                            ' released once the row is added.
                            Dim tid As Integer = oGdPictureImaging.CreateThumbnailHQ(m_imageid, picwd, picht, Color.Transparent)
                            Dim tbmp As Bitmap
                            tbmp = oGdPictureImaging.GetBitmapFromGdPictureImage(tid)
                            Dim bytes As MemoryStream = New MemoryStream()
                            tbmp.Save(bytes, System.Drawing.Imaging.ImageFormat.Png)
                            drow("img") = bytes.GetBuffer
                            bytes.Close()
                            bytes.Dispose()

                            tbmp.Dispose()
                            dsscan.Tables("Child").Rows.Add(drow)
                            oGdPictureImaging.ReleaseGdPictureImage(tid)
                            ' The tree is expanded after each page so the new row is visible while
                            ' scanning continues.
                            dvScan.ViewExpandAll()
                            OptimizeMemory()
                        ElseIf chkSkpBlnkPg.Checked AndAlso oGdPictureImaging.IsBlank(m_imageid, spnBlnkPg.Value) Then
                            tbstBlbkPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                            If ireverse = 1 Then
                                iRvrsPgCnt += 1
                            Else
                                ipagecnt += 1
                            End If
                        End If
                        ' The acquired image is released whether the page was kept or skipped. It
                        ' is not used again in this pass.
                        oGdPictureImaging.ReleaseGdPictureImage(m_imageid)
                        GC.Collect()
                        ' Single-image formats (index above 2) close the source and stop after one
                        ' page. For the TIFF formats, a TWAIN state at or below source-enabled
                        ' means no transfer is pending, so the user is asked how to continue. A
                        ' higher state means the source still has images queued, and the loop
                        ' acquires the next one without asking.
                        If cmbFileFormat.SelectedIndex > 2 Then
                            oGdPictureImaging.TwainCloseSource()
                            Exit Do
                        ElseIf oGdPictureImaging.TwainGetState() <= TwainStatus.TWAIN_SOURCE_ENABLED Then
                            ' The dialog's three flags are read in order, so a later flag
                            ' overrides an earlier one: done beats reverse side, and reverse side
                            ' beats scan more. Closing the dialog with anything other than OK
                            ' counts as done.
                            Dim frmdialogscn As New frmdialogscan(ireverse, blndonescanning)
                            If frmdialogscn.ShowDialog = DialogResult.OK Then
                                If frmdialogscn.blnscanmore Then

                                    action = 1

                                End If
                                If frmdialogscn.blnreverseside Then
                                    action = 2
                                End If
                                If frmdialogscn.blndonescanning Then
                                    action = 3
                                End If
                            Else
                                action = 3
                            End If
                            frmdialogscn.Dispose()

                            ' Any choice except done keeps the loop going. Reverse side sets
                            ' ireverse to 1 so the following pages count as back sides. Scan more
                            ' (or no flag) returns to front-side counting.
                            If action <> 3 Then
                                blnresponse = True
                                If action = 2 Then
                                    ireverse = 1
                                Else
                                    ireverse = 0

                                End If

                                ' The source is reopened and the same settings are applied again.
                                ' Unlike the first setup, auto size is left untouched and
                                ' multi-transfer is set on. Only the TIFF indices 0–2 reach this
                                ' point, and they already use multi-transfer.
                                Dim sts1 As Boolean = oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner)
                                If sts1 Then
                                    If Not chkScanUI.Checked Then
                                        setBrit_cont_thresh()
                                        setpapersize()

                                        setresolution()

                                        setscanmode()
                                    End If
                                    If chkScanUI.Checked Then
                                        oGdPictureImaging.TwainSetHideUI(False)

                                    Else
                                        oGdPictureImaging.TwainSetHideUI(True)
                                    End If

                                    oGdPictureImaging.TwainSetMultiTransfer(True)

                                    If blnfeeder Then
                                        oGdPictureImaging.TwainSelectFeeder(True)
                                        oGdPictureImaging.TwainSetAutoFeed(True)
                                        oGdPictureImaging.TwainSetAutoScan(True)
                                    Else
                                        oGdPictureImaging.TwainSelectFeeder(False)
                                        oGdPictureImaging.TwainSetAutoFeed(False)
                                        oGdPictureImaging.TwainSetAutoScan(False)
                                    End If
                                    If chkAutoDeskew.Checked = True Then
                                        oGdPictureImaging.TwainSetAutomaticDeskew(True)
                                    Else
                                        oGdPictureImaging.TwainSetAutomaticDeskew(False)
                                    End If
                                    If chkHdIndi.Checked = True Then
                                        oGdPictureImaging.TwainSetIndicators(False)
                                    Else
                                        oGdPictureImaging.TwainSetIndicators(True)
                                    End If

                                    If blnApndFlg Then
                                        If strsaveto.ToLower.EndsWith("tif") = True OrElse strsaveto.ToLower.EndsWith("tiff") = True Then
                                            If cmbFileFormat.SelectedIndex = 0 Then
                                                oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwainPixelBW)
                                            End If
                                        Else

                                        End If
                                    Else
                                        If cmbFileFormat.SelectedIndex = 0 Then
                                            oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwainPixelBW)
                                        End If

                                    End If

                                    If chkScanUI.Checked Then
                                        oGdPictureImaging.TwainSetHideUI(False)

                                    Else
                                        oGdPictureImaging.TwainSetHideUI(True)
                                    End If
                                    If chkDplx.Checked Then
                                        oGdPictureImaging.TwainEnableDuplex(True)
                                    Else
                                        oGdPictureImaging.TwainEnableDuplex(False)
                                    End If

                                Else
                                    ' If the reopen fails, the message is shown and blnresponse is
                                    ' cleared, so the loop ends after this pass.
                                    XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    blnresponse = False
                                End If
                            Else
                                blnresponse = False
                            End If
                        Else
                            ' Transfers are still pending from the source, so the loop continues
                            ' straight to the next image.
                            blnresponse = True
                        End If
                    Else
                        XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnresponse = False
                        Exit Do
                    End If
                Loop While blnresponse

                ' The reverse state is cleared for the next call. ipagecnt is not reset here and
                ' takes in the reverse count, so later scans keep counting after every file used.
                ireverse = 0
                ipagecnt += iRvrsPgCnt
                iRvrsPgCnt = 0
            Else
                XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ' Errors are always logged. The full exception text is shown to the user only when
            ' show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' These steps run after success, failure or an exception. The source is closed again
            ' here even when the single-image branch or a failed open already left it closed.
            dvScan.MoveDocumentPosition(CustomLayoutControl.DVViewer.MoveTo.FirstPage)
            dvScan.SetAutoHeightAllView()
            oGdPictureImaging.TwainCloseSource()
            oGdPictureImaging.TwainCloseSourceManager(Me.Handle)
            OptimizeMemory()
        End Try

    End Sub
    ''' <summary>
    ''' Loads the file at arr(i) into GdViewer1 and returns a picwd by picht thumbnail drawn on a
    ''' gray background. It returns Nothing if the load status is not OK, if the thumbnail id is
    ''' zero, or if any exception occurs, including an index outside arr. GdViewer1 is left
    ''' displaying that file afterwards.
    ''' </summary>
    Private Function ThumbnailCreate(ByVal i As Integer) As Bitmap

        Try

            Dim status As GdPicture.GdPictureStatus = GdViewer1.DisplayFromFile(arr(i))
            If status = GdPicture.GdPictureStatus.OK Then
                Dim m_imageThumb As Integer = GdViewer1.GetPageThumbnail(picwd, picht, 1, Color.Gray)
                If Not m_imageThumb = 0 Then

                    ' The thumbnail is copied into a new Bitmap before its GdPicture image is
                    ' released below, so the returned bitmap does not depend on the
                    ' released image.
                    Dim srcBmp As Bitmap = oGdPictureImaging.GetBitmapFromGdPictureImage(m_imageThumb)
                    Dim img As Bitmap = New Bitmap(srcBmp)
                    srcBmp.Dispose()
                    oGdPictureImaging.ReleaseGdPictureImage(m_imageThumb)
                    Return img
                Else
                    Return Nothing

                End If
            Else
                Return Nothing

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Applies the user's image preferences to an acquired image in place; currently that is only
    ''' the negative filter when chkNeg is checked. Errors are logged and not rethrown, so scanning
    ''' carries on with the image unchanged.
    ''' </summary>
    Private Sub ScanPref(ByRef imgid As Integer)
        Try
            If chkNeg.Checked = True Then
                oGdPictureImaging.FxNegative(imgid)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sends either a threshold or a brightness and contrast pair to the source, from the
    ''' single-scan controls when rdgScanner index is 0 and from cmbBatscanmode otherwise. Both
    ''' branches read the same spin editors. Black and white (mode index 0) gets only a threshold.
    ''' Gray and color turn auto brightness off so the explicit values apply.
    ''' </summary>
    Private Sub setBrit_cont_thresh()
        Try
            If rdgScanner.SelectedIndex = 0 Then
                If cmbScanMode.SelectedIndex = 0 Then
                    ' Threshold is 127 plus 5.08 per spin step. For example, 0 gives 127, 25 gives
                    ' 254, and -25 gives 0.
                    oGdPictureImaging.TwainSetThreshold(127 + (spnThres.EditValue * 5.08))
                Else
                    oGdPictureImaging.TwainSetAutoBrightness(False)

                    ' Brightness and contrast are 20 per spin step. For example, a value of 5
                    ' sends 100 and -5 sends -100.
                    oGdPictureImaging.TwainSetBrightness(spnBrig.EditValue * 20)

                    oGdPictureImaging.TwainSetContrast(spnContrast.EditValue * 20)

                End If

            ElseIf cmbBatscanmode.SelectedIndex = 0 Then
                oGdPictureImaging.TwainSetThreshold(127 + (spnThres.EditValue * 5.08))

            Else
                oGdPictureImaging.TwainSetAutoBrightness(False)

                oGdPictureImaging.TwainSetBrightness(spnBrig.EditValue * 20)

                oGdPictureImaging.TwainSetContrast(spnContrast.EditValue * 20)

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Maps the paper combo index to a TWAIN paper size, in the same order AddComboItems adds the
    ''' items: 0 A4, 1 B5, 2 Letter, 3 Legal, 4 A5, 5 B4, 6 B6, 7 Ledger, 8 Executive, 9 A3. Any
    ''' other index, such as -1 with nothing selected, sends nothing, so the source keeps its
    ''' current size.
    ''' </summary>
    Private Sub setpapersize()
        Try
            If rdgScanner.SelectedIndex = 0 Then
                Select Case cmbPaperSize.SelectedIndex


                    Case 0
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperA4)
                    Case 1
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperB5)
                    Case 2
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperLetter)
                    Case 3
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperLegal)
                    Case 4
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperA5)
                    Case 5
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperB4)
                    Case 6
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperB6)
                    Case 7
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperLedger)
                    Case 8
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperExecutive)
                    Case 9
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperA3)

                End Select
            Else
                Select Case cmbBatPaperSize.SelectedIndex
                    Case 0
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperA4)
                    Case 1
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperB5)
                    Case 2
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperLetter)
                    Case 3
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperLegal)
                    Case 4
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperA5)
                    Case 5
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperB4)
                    Case 6
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperB6)
                    Case 7
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperLedger)
                    Case 8
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperExecutive)
                    Case 9
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperA3)

                End Select

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Maps the file format index to a TWAIN transfer setting: 0 no compression, 1 LZW, 2 and 3
    ''' JPEG. Indices 4 and 5 set the source's file format to BMP or PNG instead of a compression.
    ''' Indices outside 0–5 change nothing.
    ''' </summary>
    Private Sub setcompression()
        Try
            If rdgScanner.SelectedIndex = 0 Then
                Select Case cmbFileFormat.SelectedIndex


                    Case 0
                        oGdPictureImaging.TwainSetCompression(TwainCompression.TwainCompNone)
                    Case 1
                        oGdPictureImaging.TwainSetCompression(TwainCompression.TwainCompLZW)
                    Case 2
                        oGdPictureImaging.TwainSetCompression(TwainCompression.TwainCompJPEG)
                    Case 3
                        oGdPictureImaging.TwainSetCompression(TwainCompression.TwainCompJPEG)
                    Case 4
                        oGdPictureImaging.TwainSetImageFileFormat(TwainImageFileFormats.TwainImageFileFormat_BMP)
                    Case 5
                        oGdPictureImaging.TwainSetImageFileFormat(TwainImageFileFormats.TwainImageFileFormat_PNG)
                End Select
            Else
                Select Case cmbBatFileFormat.SelectedIndex
                    Case 0
                        oGdPictureImaging.TwainSetCompression(TwainCompression.TwainCompNone)
                    Case 1
                        oGdPictureImaging.TwainSetCompression(TwainCompression.TwainCompLZW)
                    Case 2
                        oGdPictureImaging.TwainSetCompression(TwainCompression.TwainCompJPEG)
                    Case 3
                        oGdPictureImaging.TwainSetCompression(TwainCompression.TwainCompJPEG)
                    Case 4
                        oGdPictureImaging.TwainSetImageFileFormat(TwainImageFileFormats.TwainImageFileFormat_BMP)
                    Case 5
                        oGdPictureImaging.TwainSetImageFileFormat(TwainImageFileFormats.TwainImageFileFormat_PNG)
                End Select
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fills the mode, paper, quality and format combos for both single and batch scanning and
    ''' selects defaults. Items are appended without clearing, so the combos must start empty. The
    ''' item order here defines the indices that SimpleScan, setpapersize, setresolution and
    ''' setcompression switch on.
    ''' </summary>
    Private Sub AddComboItems()
        Try
            cmbScanMode.Properties.Items.Add("Black and White")
            cmbScanMode.Properties.Items.Add("Gray Scale")
            cmbScanMode.Properties.Items.Add("Color")
            cmbScanMode.SelectedIndex = 0
            ''''Paper Sizes
            cmbPaperSize.Properties.Items.Add("Paper A4 Letter")
            cmbPaperSize.Properties.Items.Add("Paper B5 Letter")
            cmbPaperSize.Properties.Items.Add("Paper US Letter")
            cmbPaperSize.Properties.Items.Add("Paper US Legal")
            cmbPaperSize.Properties.Items.Add("Paper A5")
            cmbPaperSize.Properties.Items.Add("Paper B4")
            cmbPaperSize.Properties.Items.Add("Paper B6")
            cmbPaperSize.Properties.Items.Add("Paper US Ledger")
            cmbPaperSize.Properties.Items.Add("Paper US Executive")
            cmbPaperSize.Properties.Items.Add("Paper A3")
            cmbPaperSize.SelectedIndex = 0
            '''''''Quality
            cmbQuality.Properties.Items.Add("Fast                        100 DPI")
            cmbQuality.Properties.Items.Add("Normal                    150 DPI")
            cmbQuality.Properties.Items.Add("Good                       200 DPI")
            cmbQuality.Properties.Items.Add("Better                     300 DPI")
            cmbQuality.Properties.Items.Add("Best                        600 DPI")
            cmbQuality.SelectedIndex = 0


            ' In append mode the format list depends on the target file. A tif or tiff target gets
            ' only the two TIFF entries, with LZW (index 1) preselected. A pdf target gets only
            ' the PDF entry at index 0, which SimpleScan treats as index 0. Any other target
            ' leaves the list empty with nothing selected.
            If blnApndFlg = True Then
                If strsaveto.ToLower.EndsWith("tif") = True Or strsaveto.ToLower.EndsWith("tiff") = True Then
                    cmbFileFormat.Properties.Items.Add("TIFF - Black & White (*.tif)")
                    cmbFileFormat.Properties.Items.Add("TIFF- LZW (*.tif)")
                    cmbFileFormat.SelectedIndex = 1
                ElseIf strsaveto.ToLower.EndsWith("pdf") = True Then
                    cmbFileFormat.Properties.Items.Add("PDF File (*.pdf)")
                    cmbFileFormat.SelectedIndex = 0
                End If
            Else
                cmbFileFormat.Properties.Items.Add("TIFF - Black & White (*.tif)")
                cmbFileFormat.Properties.Items.Add("TIFF- LZW (*.tif)")
                cmbFileFormat.Properties.Items.Add("PDF File (*.pdf)")
                cmbFileFormat.Properties.Items.Add("JPEG (*.jpg)")
                cmbFileFormat.Properties.Items.Add("Windows Bitmap File (*.bmp)")
                cmbFileFormat.Properties.Items.Add("Portable Network Graphics (*.png)")
                cmbFileFormat.SelectedIndex = 0
            End If
            ' The batch combos are always filled in full, in the same order as the single-scan
            ' ones, so the helpers can read either set with the same index mapping.
            cmbBatscanmode.Properties.Items.Add("Black and White")
            cmbBatscanmode.Properties.Items.Add("Gray Scale")
            cmbBatscanmode.Properties.Items.Add("Color")
            cmbBatscanmode.SelectedIndex = 0
            ''''Paper Sizes
            cmbBatPaperSize.Properties.Items.Add("Paper A4 Letter")
            cmbBatPaperSize.Properties.Items.Add("Paper B5 Letter")
            cmbBatPaperSize.Properties.Items.Add("Paper US Letter")
            cmbBatPaperSize.Properties.Items.Add("Paper US Legal")
            cmbBatPaperSize.Properties.Items.Add("Paper A5")
            cmbBatPaperSize.Properties.Items.Add("Paper B4")
            cmbBatPaperSize.Properties.Items.Add("Paper B6")
            cmbBatPaperSize.Properties.Items.Add("Paper US Ledger")
            cmbBatPaperSize.Properties.Items.Add("Paper US Executive")
            cmbBatPaperSize.Properties.Items.Add("Paper A3")
            cmbBatPaperSize.SelectedIndex = 0
            '''''''Quality
            cmbBatQuality.Properties.Items.Add("Fast                        100 DPI")
            cmbBatQuality.Properties.Items.Add("Normal                    150 DPI")
            cmbBatQuality.Properties.Items.Add("Good                       200 DPI")
            cmbBatQuality.Properties.Items.Add("Better                     300 DPI")
            cmbBatQuality.Properties.Items.Add("Best                        600 DPI")
            cmbBatQuality.SelectedIndex = 0

            cmbBatFileFormat.Properties.Items.Add("TIFF - Black & White (*.tif)")
            cmbBatFileFormat.Properties.Items.Add("TIFF- LZW (*.tif)")
            cmbBatFileFormat.Properties.Items.Add("PDF File (*.pdf)")
            cmbBatFileFormat.Properties.Items.Add("JPEG (*.jpg)")
            cmbBatFileFormat.Properties.Items.Add("Windows Bitmap File (*.bmp)")
            cmbBatFileFormat.Properties.Items.Add("Portable Network Graphics (*.png)")

            cmbBatFileFormat.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Maps the quality index to a resolution matching the DPI in each label: 0 gives 100, 1 gives
    ''' 150, 2 gives 200, 3 gives 300, and 4 gives 600. It uses cmbQuality when rdgScanner index is
    ''' 0 and cmbBatQuality otherwise. An index outside 0–4 leaves the source's resolution as it
    ''' was.
    ''' </summary>
    Private Sub setresolution()
        Try
            If rdgScanner.SelectedIndex = 0 Then
                Select Case cmbQuality.SelectedIndex


                    Case 0
                        oGdPictureImaging.TwainSetResolution(100)
                    Case 1
                        oGdPictureImaging.TwainSetResolution(150)
                    Case 2
                        oGdPictureImaging.TwainSetResolution(200)
                    Case 3
                        oGdPictureImaging.TwainSetResolution(300)
                    Case 4
                        oGdPictureImaging.TwainSetResolution(600)
                End Select


            Else
                Select Case cmbBatQuality.SelectedIndex


                    Case 0
                        oGdPictureImaging.TwainSetResolution(100)
                    Case 1
                        oGdPictureImaging.TwainSetResolution(150)
                    Case 2
                        oGdPictureImaging.TwainSetResolution(200)
                    Case 3
                        oGdPictureImaging.TwainSetResolution(300)
                    Case 4
                        oGdPictureImaging.TwainSetResolution(600)
                End Select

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
