' Rescans pages of the open scan set through GdPicture's TWAIN calls and writes the results into
' the Child table of dsscan, with two toolbar handlers. Each handler opens the default source,
' applies the form's scan options, then loops: it acquires an image, saves it under a new Etmpscan
' file name in the chosen format, updates or adds the page row with its file name and PNG
' thumbnail, logs a dtChanges row and calls SerialiseDataset. The first handler replaces only the
' first selected page and inserts every later scan as a new page after the selection. The second
' replaces the selected pages in order and drops extra scans. Between batches a frmdialogscan
' prompt decides whether to scan more, switch side or stop, and each handler's Finally block
' closes the source.
Imports OpenVault.Services
Imports OpenVault.Model

Imports System.IO
Imports System.Drawing.Imaging
Imports GalbeRio.ModMain

Imports System.Linq
Imports DevExpress.Utils
Imports DevExpress.Utils.HtmlConverter.Html
Imports DevExpress.XtraEditors
Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Rescans from the first selected page. The first acquired image replaces that page in place.
    ''' Each later image becomes a new page placed after the last selected page, or after the page
    ''' inserted just before it, so the new pages keep scan order. W counts the images stored in
    ''' this click and picks the branch. When nothing is selected or the default source cannot be
    ''' opened, the handler goes straight to Finally.
    ''' </summary>
    Private Sub tbtnReplaceSelRescan_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnReplaceSelRescan.ItemClick
        Try
            ' xr is the OrderId that the next inserted page must follow, and i is the next
            ' existing OrderId above it. The new page takes the midpoint of the two.
            Dim xr As Double
            Dim i As Double
            Dim dr As DataRow
            Dim arr As New ArrayList
            Dim W As Integer = 0

            If dvScan.GetSelectedPageInfo.Count > 0 Then

                arr = dvScan.GetSelectedPageInfo
                Dim tt As Integer, ld As Integer
                Dim ichoice As Integer

                ' Every Twain setter below needs an open source. If opening fails there is no
                ' message; the handler just falls through to Finally.
                If oGdPictureImaging.TwainOpenDefaultSource(Me.Handle) Then
                    ' Each session starts on side 1 with the loop flag raised. ireverse is passed
                    ' to the prompt and changed by the user's choice further down.
                    ireverse = 1
                    blnresponse = True

                    ' When the driver's own UI is shown, the form's brightness, paper, resolution
                    ' and mode settings are not pushed, so that UI decides them.
                    If chkScanUI.Checked = False Then
                        setBrit_cont_thresh()
                        setpapersize()
                        setresolution()
                        setscanmode()
                    End If

                    If chkScanUI.Checked = True Then
                        oGdPictureImaging.TwainSetHideUI(False)
                    Else
                        oGdPictureImaging.TwainSetHideUI(True)
                    End If


                    If chkDplx.Checked = True Then
                        oGdPictureImaging.TwainEnableDuplex(True)
                    Else
                        oGdPictureImaging.TwainEnableDuplex(False)
                    End If
                    If chkAutoDeskew.Checked = True Then
                        oGdPictureImaging.TwainSetAutomaticDeskew(True)
                    Else
                        oGdPictureImaging.TwainSetAutomaticDeskew(False)
                    End If

                    ' The checkbox means hide indicators, so its value is passed inverted.
                    If chkHdIndi.Checked = True Then
                        oGdPictureImaging.TwainSetIndicators(False)
                    Else
                        oGdPictureImaging.TwainSetIndicators(True)
                    End If


                    ' Format index 0 saves as CCITT Group 4 TIFF, which holds only bilevel images,
                    ' so black and white pixel type is requested. In append mode this is done only
                    ' when the target strsaveto ends in tif or tiff.
                    If blnApndFlg = True Then
                        If strsaveto.ToLower.EndsWith("tif") = True Or strsaveto.ToLower.EndsWith("tiff") = True Then
                            If cmbFileFormat.SelectedIndex = 0 Then
                                oGdPictureImaging.TwainSetPixelType(GdPicture.TwainPixelType.TWPT_BW)
                            End If
                        End If

                    Else
                        If cmbFileFormat.SelectedIndex = 0 Then
                            oGdPictureImaging.TwainSetPixelType(GdPicture.TwainPixelType.TWPT_BW)
                        End If
                    End If

                    ' pkChangeid is raised once per click, before the loop. Every dtChanges row
                    ' logged during this session therefore shares one PKID.
                    pkChangeid = pkChangeid + 1

                    Do


                        ' A result of 0 means no image came back. Saving is skipped and control
                        ' goes straight to the TWAIN state check.
                        m_imageid = oGdPictureImaging.TwainAcquireToGdPictureImage(Me.Handle)
                        If m_imageid <> 0 Then

                            ScanPref(m_imageid)
                            ' Only the first image (W = 0) takes this branch. It overwrites the
                            ' first selected page and keeps that page's PageId and OrderId.
                            If W < 1 Then
                                dr = arr.Item(W)
                                ld = CInt(dr.Item("DocId"))
                                strfilename = CStr(dr.Item("Filename"))
                                tt = CInt(dr.Item("PageId"))
                                Dim drold As DataRow
                                Dim bmbit1 As Bitmap
                                Dim ithumb As Integer
                                Dim ms As IO.MemoryStream
                                ' If the last path segment starts with an underscore, the page
                                ' gets a fresh folder named after its PageId, and the file inside
                                ' it is Etmpscan0.
                                If strfilename.Substring(strfilename.LastIndexOf("\") + 1).StartsWith("_") Then
                                    strfilename = "Etmpscan0"
                                    Directory.CreateDirectory(strScanFolderName & tt)
                                    strfilename = strScanFolderName & tt & "\" & strfilename
                                Else
                                    Dim ipos As Integer
                                    ' Otherwise the name is read as eight leading characters, a
                                    ' number, and then the first dot. The number is incremented,
                                    ' so Etmpscan3.tif (dot at 9, Substring(8, 1) = "3") becomes
                                    ' Etmpscan4 in the same folder. A name shorter than that, or
                                    ' with no digits there, throws, and the Catch block handles
                                    ' it.
                                    Dim ipos1 As Integer = IO.Path.GetFileName(strfilename).IndexOf(".")
                                    ipos = CInt(IO.Path.GetFileName(strfilename).Substring(8, ipos1 - 8)) + 1
                                    strfilename = IO.Path.Combine(IO.Path.GetDirectoryName(strfilename), String.Format("Etmpscan{0}", ipos))
                                End If
                                ' The index picks the format: 0 is CCITT4 TIFF, 1 and 2 are LZW
                                ' TIFF, 3 is JPEG, 4 is BMP and 5 is PNG. The extension is added
                                ' here. icompression is set only in the TIFF cases (1 for CCITT4,
                                ' 0 for LZW); JPEG, BMP and PNG leave its earlier value.
                                Select Case cmbFileFormat.SelectedIndex
                                    Case 0

                                        strfilename = strfilename & ".tif"
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, GdPicture.TiffCompression.TiffCompressionCCITT4)

                                        icompression = 1
                                    Case 1

                                        strfilename = strfilename & ".tif"
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, GdPicture.TiffCompression.TiffCompressionLZW)
                                        icompression = 0

                                    Case 2

                                        strfilename = strfilename & ".tif"
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, GdPicture.TiffCompression.TiffCompressionLZW)
                                        icompression = 0

                                    Case 3

                                        strfilename = strfilename & ".jpg"
                                        oGdPictureImaging.SaveAsJPEG(m_imageid, strfilename)
                                    Case 4

                                        strfilename = strfilename & ".bmp"
                                        oGdPictureImaging.SaveAsBMP(m_imageid, strfilename)
                                    Case 5

                                        strfilename = strfilename & ".png"
                                        oGdPictureImaging.SaveAsPNG(m_imageid, strfilename)

                                End Select
                                ' Rows.Find searches the table's primary key using the PageId. The
                                ' existing row is edited in place, so its position and OrderId
                                ' stay the same.
                                drold = dsscan.Tables("Child").Rows.Find(tt)

                                drold.Item("Filename") = strfilename

                                ' The thumbnail, sized picwd by picht, is turned into a Bitmap and
                                ' stored as PNG bytes in the img column. The stream, the Bitmap
                                ' and both GdPicture images are then released, because each
                                ' GdPicture image stays allocated until ReleaseGdPictureImage is
                                ' called.
                                ithumb = oGdPictureImaging.CreateThumbnailHQ(m_imageid, picwd, picht, Color.Transparent)

                                bmbit1 = oGdPictureImaging.GetBitmapFromGdPictureImage(ithumb)
                                ms = New IO.MemoryStream
                                bmbit1.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                                drold.Item("img") = ms.GetBuffer
                                ms.Close()
                                ms.Dispose()
                                bmbit1.Dispose()
                                oGdPictureImaging.ReleaseGdPictureImage(ithumb)
                                ' AcceptChanges commits the new file name and thumbnail, so the
                                ' row no longer reads as modified.
                                dsscan.Tables("Child").AcceptChanges()
                                oGdPictureImaging.ReleaseGdPictureImage(m_imageid)
                                W = W + 1
                            Else
                                ' Every image after the first becomes a new page in the same
                                ' document (DocId) as the last selected row.
                                dr = arr.Item(arr.Count - 1)
                                Dim dt As EnumerableRowCollection = dsscan.Tables("Child").AsEnumerable()
                                ld = CInt(dr.Item("DocId"))
                                ' xr is read from the last selected row on the first insert only;
                                ' later inserts follow the previously inserted page.
                                If W = 1 Then
                                    xr = CDbl(dr.Item("OrderId"))
                                End If


                                ' The new PageId is one above the largest in the view, so the new
                                ' page gets its own scan folder, named after that id, below.
                                tt = dvScan.GetMaxPageId() + 1
                                ' Rows come back sorted by OrderId, so the first one holds the
                                ' next OrderId after xr in the document; the loop stops there.
                                ' With no later page, i stays xr + 1.
                                i = xr + 1
                                For Each dww As DataRow In (From r In dt Where CInt(r.Item("DocId")) = ld AndAlso CDbl(r.Item("OrderId")) > xr Order By r.Item("OrderId") Select r)
                                    i = CDbl(dww.Item("OrderId"))
                                    Exit For
                                Next

                                ' An inserted page always starts as Etmpscan0 inside a new folder
                                ' named after its new PageId. This uses the same format switch as
                                ' the replace branch.
                                strfilename = "Etmpscan0"
                                Dim bmbit1 As Bitmap
                                Dim drold As DataRow


                                Dim ithumb As Integer
                                Directory.CreateDirectory(strScanFolderName & tt)
                                strfilename = strScanFolderName & tt & "\" & strfilename
                                Select Case cmbFileFormat.SelectedIndex
                                    Case 0

                                        strfilename = strfilename & ".tif"
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, GdPicture.TiffCompression.TiffCompressionCCITT4)

                                        icompression = 1
                                    Case 1

                                        strfilename = strfilename & ".tif"
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, GdPicture.TiffCompression.TiffCompressionLZW)
                                        icompression = 0

                                    Case 2

                                        strfilename = strfilename & ".tif"
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, GdPicture.TiffCompression.TiffCompressionLZW)
                                        icompression = 0

                                    Case 3

                                        strfilename = strfilename & ".jpg"
                                        oGdPictureImaging.SaveAsJPEG(m_imageid, strfilename)
                                    Case 4

                                        strfilename = strfilename & ".bmp"
                                        oGdPictureImaging.SaveAsBMP(m_imageid, strfilename)
                                    Case 5

                                        strfilename = strfilename & ".png"
                                        oGdPictureImaging.SaveAsPNG(m_imageid, strfilename)

                                End Select


                                dvScan.SetScrollVisibility(False)

                                ' The new row is filled in completely before Rows.Add, so the
                                ' table never holds a page without its OrderId, file name or
                                ' thumbnail.
                                drold = dsscan.Tables("Child").NewRow
                                drold.Item("PageId") = tt
                                drold.Item("DocId") = ld
                                ' OrderId is a Double, so a page can be slotted between two others
                                ' without renumbering. Here i is the next OrderId after xr in the
                                ' document and xr the last selected or inserted page's OrderId;
                                ' with xr = 4 and i = 5 the new page gets 4.5.
                                drold.Item("OrderId") = (i + xr) / 2
                                drold.Item("FileName") = strfilename
                                ithumb = oGdPictureImaging.CreateThumbnailHQ(m_imageid, picwd, picht, Color.Transparent)
                                bmbit1 = oGdPictureImaging.GetBitmapFromGdPictureImage(ithumb)
                                Dim ms As New IO.MemoryStream
                                bmbit1.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                                drold.Item("img") = ms.GetBuffer

                                ms.Close()
                                ms.Dispose()
                                bmbit1.Dispose()
                                oGdPictureImaging.ReleaseGdPictureImage(ithumb)
                                oGdPictureImaging.ReleaseGdPictureImage(m_imageid)
                                dsscan.Tables("Child").Rows.Add(drold)
                                dvScan.ViewExpandAll()
                                ' xr moves to the new page's OrderId while i stays the same. Each
                                ' later scan therefore lands between the last inserted page and i:
                                ' with xr = 4 and i = 5, successive pages get 4.5, 4.75, 4.875 and
                                ' so on.
                                xr = (i + xr) / 2
                                W = W + 1
                            End If

                            ' Each stored image, whether it replaced a page or was inserted, adds
                            ' one dtChanges row. The row carries the session's PKID, the new file
                            ' name and the PageId, and is tagged RescanReplaceFirstPage.
                            dr = dtChanges.NewRow
                            dr.Item("PKID") = pkChangeid
                            dr.Item("ActionId") = ActionId.RescanReplaceFirstPage
                            dr.Item("ViewMode") = 0
                            dr.Item("DSname") = "Scannerxml_" & dscounter & ".xml"
                            dr.Item("UndoFlag") = 0
                            dr.Item("Current_Pagename") = strfilename
                            dr.Item("Pageid") = tt
                            dr.Item("Action Name") = "Rescan and Replace First Page "

                            dtChanges.Rows.Add(dr)
                            ' ipagecnt only ever grows. It takes the Child row count when that is
                            ' larger; for example, 7 rows with ipagecnt at 6 gives 7.
                            With dsscan.Tables("Child")
                                ipagecnt = Math.Max(ipagecnt, (From r In .AsEnumerable()
                                                                           Select (r)).Count)
                            End With
                            ' The data set is serialised after every stored image, not once at the
                            ' end, so each page is written as soon as it is saved.
                            SerialiseDataset()
                        End If

                        ' In TWAIN, states above 5 mean a transfer is ready or under way. The loop
                        ' keeps acquiring without prompting until the source's batch is used up,
                        ' and only at state 5 or below does it ask the user what to do next.
                        If CInt(oGdPictureImaging.TwainGetState()) <= 5 Then

                            Dim newform As New frmdialogscan(ireverse, blndonescanning)
                            Dim response As DialogResult = newform.ShowDialog()
                            ' The flags are checked in order, so a later one wins: done scanning
                            ' beats reverse side, which beats scan more. Any result other than OK
                            ' counts as done.
                            If response = Windows.Forms.DialogResult.OK Then
                                If newform.blnscanmore Then
                                    ichoice = 1
                                End If
                                If newform.blnreverseside Then
                                    ichoice = 2
                                End If
                                If newform.blndonescanning Then
                                    ichoice = 3
                                End If
                            Else
                                ichoice = 3
                            End If
                            newform.Dispose()

                            ' Choosing reverse side sets ireverse to 1. Any other choice moves it
                            ' on: 0 and 1 both go to 2, and 2 goes to 0.
                            If ichoice <> 3 Then
                                blnresponse = True
                                If ichoice = 2 Then
                                    ireverse = 1
                                Else
                                    If ireverse <= 1 Then
                                        ireverse = 2
                                    Else
                                        ireverse = 0
                                    End If
                                End If
                                ' The source is opened again for the next batch, this time set up
                                ' from chkBatUI instead of chkScanUI. Without the batch UI, the
                                ' form settings are applied again and auto size is turned off.
                                ' With it, the driver UI is shown and auto size is on.
                                If oGdPictureImaging.TwainOpenDefaultSource(Me.Handle) Then

                                    If chkBatUI.Checked = False Then
                                        oGdPictureImaging.TwainSetAutoSize(False)
                                        setBrit_cont_thresh()
                                        setpapersize()
                                        setresolution()
                                        setscanmode()
                                    Else

                                        oGdPictureImaging.TwainSetAutoSize(True)
                                    End If

                                    If chkBatUI.Checked = True Then

                                        oGdPictureImaging.TwainSetHideUI(False)
                                    Else
                                        oGdPictureImaging.TwainSetHideUI(True)
                                    End If

                                    ' Multi-transfer lets one acquisition deliver several pages.
                                    ' The state check above then keeps the loop going without
                                    ' prompting while more pages are pending.
                                    oGdPictureImaging.TwainSetMultiTransfer(True)


                                    ' Automatic feeding and scanning are turned on only when the
                                    ' source has a feeder and paper is loaded in it. In every
                                    ' other case both are turned off.
                                    If (oGdPictureImaging.TwainHasFeeder()) Then
                                        If oGdPictureImaging.TwainIsFeederLoaded() Then
                                            oGdPictureImaging.TwainSetAutoFeed(True)
                                            oGdPictureImaging.TwainSetAutoScan(True)
                                        Else
                                            oGdPictureImaging.TwainSetAutoFeed(False)
                                            oGdPictureImaging.TwainSetAutoScan(False)
                                        End If
                                    Else
                                        oGdPictureImaging.TwainSetAutoFeed(False)
                                        oGdPictureImaging.TwainSetAutoScan(False)
                                    End If
                                Else
                                    ' If the source cannot be reopened, the user sees message A35
                                    ' and the loop ends.
                                    XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    blnresponse = False

                                End If
                            Else

                                blnresponse = False
                            End If
                        Else
                            ' Transfers are still pending, so the loop runs again to fetch the
                            ' next image.
                            blnresponse = True
                        End If

                    Loop While blnresponse = True

                End If

            End If
        Catch ex As Exception
            ' Any exception ends the session. It is always written to the log, but shown on screen
            ' only when show_error is set.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' This block runs however the handler exits, even when nothing was selected. It resets
            ' the view heights and closes the TWAIN source.
            dvScan.SetAutoHeightAllView()
            oGdPictureImaging.TwainCloseSource()
        End Try
    End Sub
    ''' <summary>
    ''' Rescans the selected pages in place. The n-th stored image replaces the n-th selected page,
    ''' and each replacement gets its own dtChanges row. Images beyond the selection are released
    ''' without being saved, but the prompt still runs for them. The handler returns at once when
    ''' nothing is selected.
    ''' </summary>
    Private Sub tbtnReplaceRescan_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnReplaceRescan.ItemClick
        Try
            Dim ld As Integer
            Dim dr As DataRow

            Dim arr As New ArrayList
            arr = dvScan.GetSelectedPageInfo
            If arr.Count < 1 Then
                ' This Exit Sub still passes through Finally, which closes the source.
                Exit Sub
            End If
            Dim W As Integer = 0

            Dim tt As Integer
            Dim ichoice As Integer

            ' The setup matches the other handler: chkScanUI decides whether the form's settings
            ' are pushed or the driver UI is shown. Duplex, deskew and indicator settings follow
            ' their checkboxes.
            If oGdPictureImaging.TwainOpenDefaultSource(Me.Handle) Then
                blnresponse = True
                ireverse = 1
                If chkScanUI.Checked = False Then
                    setBrit_cont_thresh()
                    setpapersize()
                    setresolution()
                    setscanmode()
                End If

                If chkScanUI.Checked = True Then
                    oGdPictureImaging.TwainSetHideUI(False)
                Else
                    oGdPictureImaging.TwainSetHideUI(True)
                End If


                If chkDplx.Checked = True Then
                    oGdPictureImaging.TwainEnableDuplex(True)
                Else
                    oGdPictureImaging.TwainEnableDuplex(False)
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


                ' Format index 0 is CCITT Group 4 TIFF, which needs bilevel input, so black and
                ' white pixel type is set. In append mode this happens only when strsaveto is a
                ' tif or tiff file.
                If blnApndFlg = True Then
                    If strsaveto.ToLower.EndsWith("tif") = True Or strsaveto.ToLower.EndsWith("tiff") = True Then
                        If cmbFileFormat.SelectedIndex = 0 Then
                            oGdPictureImaging.TwainSetPixelType(GdPicture.TwainPixelType.TWPT_BW)
                        End If
                    End If

                Else
                    If cmbFileFormat.SelectedIndex = 0 Then
                        oGdPictureImaging.TwainSetPixelType(GdPicture.TwainPixelType.TWPT_BW)
                    End If
                End If


                ' The PKID is raised once per click, so all replacements from this session are
                ' logged under the same value.
                pkChangeid = pkChangeid + 1

                Do
                    m_imageid = oGdPictureImaging.TwainAcquireToGdPictureImage(Me.Handle)
                    If m_imageid <> 0 Then


                        ' The test holds while a selected page is still waiting to be replaced.
                        ' With three pages selected, W runs 0, 1 and 2, and the fourth image goes
                        ' to the Else branch.
                        If arr.Count - 1 >= W Then

                            ' Scan preferences are applied only to images that will be kept.
                            ScanPref(m_imageid)

                            dr = arr.Item(W)
                            ld = CInt(dr.Item("DocId"))

                            strfilename = CStr(dr.Item("Filename"))
                            tt = CInt(dr.Item("PageId"))
                            ' This follows the same naming rule as the other handler. An
                            ' underscore name gets a PageId folder with Etmpscan0; otherwise the
                            ' number after the first eight characters is incremented, so
                            ' Etmpscan3.tif becomes Etmpscan4.
                            If strfilename.Substring(strfilename.LastIndexOf("\") + 1).StartsWith("_") Then
                                strfilename = "Etmpscan0"
                                Directory.CreateDirectory(strScanFolderName & tt)

                                strfilename = strScanFolderName & tt & "\" & strfilename
                            Else
                                Dim ipos, ipos1 As Integer
                                ipos1 = IO.Path.GetFileName(strfilename).IndexOf(".")
                                ipos = CInt(IO.Path.GetFileName(strfilename).Substring(8, ipos1 - 8)) + 1
                                strfilename = IO.Path.Combine(IO.Path.GetDirectoryName(strfilename), String.Format("Etmpscan{0}", ipos))
                            End If
                            ' Index 0 is CCITT4 TIFF, 1 and 2 are LZW TIFF, 3 is JPEG, 4 is BMP
                            ' and 5 is PNG. icompression changes only in the TIFF cases.
                            Select Case cmbFileFormat.SelectedIndex
                                Case 0

                                    strfilename = strfilename & ".tif"
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, GdPicture.TiffCompression.TiffCompressionCCITT4)

                                    icompression = 1
                                Case 1

                                    strfilename = strfilename & ".tif"
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, GdPicture.TiffCompression.TiffCompressionLZW)
                                    icompression = 0

                                Case 2

                                    strfilename = strfilename & ".tif"
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, GdPicture.TiffCompression.TiffCompressionLZW)
                                    icompression = 0

                                Case 3

                                    strfilename = strfilename & ".jpg"
                                    oGdPictureImaging.SaveAsJPEG(m_imageid, strfilename)
                                Case 4

                                    strfilename = strfilename & ".bmp"
                                    oGdPictureImaging.SaveAsBMP(m_imageid, strfilename)
                                Case 5

                                    strfilename = strfilename & ".png"
                                    oGdPictureImaging.SaveAsPNG(m_imageid, strfilename)

                            End Select
                            Dim drold As DataRow
                            ' The page row is found by primary key using its PageId, then its file
                            ' name and PNG thumbnail are updated in place and committed with
                            ' AcceptChanges.
                            drold = dsscan.Tables("Child").Rows.Find(tt)
                            drold.Item("Filename") = strfilename

                            Dim ithumb As Integer
                            ithumb = oGdPictureImaging.CreateThumbnailHQ(m_imageid, picwd, picht, Color.Transparent)
                            Dim bmbit1 As Bitmap
                            bmbit1 = oGdPictureImaging.GetBitmapFromGdPictureImage(ithumb)
                            Dim ms As New IO.MemoryStream
                            bmbit1.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                            drold.Item("img") = ms.GetBuffer
                            ms.Close()
                            ms.Dispose()
                            bmbit1.Dispose()
                            oGdPictureImaging.ReleaseGdPictureImage(ithumb)
                            dsscan.Tables("Child").AcceptChanges()
                            oGdPictureImaging.ReleaseGdPictureImage(m_imageid)
                            W = W + 1

                            ' One dtChanges row is added per replaced page, tagged
                            ' RescanReplaceSelectedPages. It records the new file name and the
                            ' PageId under the session's PKID.
                            dr = dtChanges.NewRow
                            dr.Item("PKID") = pkChangeid
                            dr.Item("ActionId") = ActionId.RescanReplaceSelectedPages
                            dr.Item("ViewMode") = 0
                            dr.Item("DSname") = "Scannerxml_" & dscounter & ".xml"
                            dr.Item("UndoFlag") = 0
                            dr.Item("Current_Pagename") = strfilename
                            dr.Item("Pageid") = tt
                            dr.Item("Action Name") = "Rescan and Replace Selected Pages"
                            dtChanges.Rows.Add(dr)
                            SerialiseDataset()

                        Else
                            ' Images beyond the selection are freed straight away so their
                            ' GdPicture memory is not held.
                            oGdPictureImaging.ReleaseGdPictureImage(m_imageid)
                        End If
                        ' States above 5 mean more transfers are pending, so the loop acquires
                        ' again without prompting. At state 5 or below the user chooses what
                        ' happens next.
                        If CInt(oGdPictureImaging.TwainGetState()) <= 5 Then

                            Dim newform As New frmdialogscan(ireverse, blndonescanning)
                            Dim response As DialogResult = newform.ShowDialog()
                            ' A later flag wins: done scanning beats reverse side, which beats
                            ' scan more. Cancelling counts as done.
                            If response = Windows.Forms.DialogResult.OK Then
                                If newform.blnscanmore Then
                                    ichoice = 1
                                End If
                                If newform.blnreverseside Then
                                    ichoice = 2
                                End If
                                If newform.blndonescanning Then
                                    ichoice = 3
                                End If
                            Else
                                ichoice = 3
                            End If
                            newform.Dispose()

                            ' Reverse side sets ireverse to 1. Otherwise 0 and 1 go to 2, and 2
                            ' goes to 0.
                            If ichoice <> 3 Then
                                blnresponse = True
                                If ichoice = 2 Then
                                    ireverse = 1
                                Else
                                    If ireverse <= 1 Then
                                        ireverse = 2
                                    Else
                                        ireverse = 0
                                    End If
                                End If
                                ' The reopened source is set up from chkBatUI. Without the batch
                                ' UI, the form settings are reapplied and auto size is off; with
                                ' it, the driver UI is shown and auto size is on. Multi-transfer
                                ' is enabled, and auto feed is used only when a loaded feeder is
                                ' present.
                                If oGdPictureImaging.TwainOpenDefaultSource(Me.Handle) Then
                                    If chkBatUI.Checked = False Then
                                        oGdPictureImaging.TwainSetAutoSize(False)

                                        setBrit_cont_thresh()
                                        setpapersize()
                                        setresolution()
                                        setscanmode()


                                    Else

                                        oGdPictureImaging.TwainSetAutoSize(True)
                                    End If

                                    If chkBatUI.Checked = True Then

                                        oGdPictureImaging.TwainSetHideUI(False)
                                    Else
                                        oGdPictureImaging.TwainSetHideUI(True)
                                    End If

                                    oGdPictureImaging.TwainSetMultiTransfer(True)


                                    If (oGdPictureImaging.TwainHasFeeder()) Then
                                        If oGdPictureImaging.TwainIsFeederLoaded() Then
                                            oGdPictureImaging.TwainSetAutoFeed(True)
                                            oGdPictureImaging.TwainSetAutoScan(True)
                                        Else
                                            oGdPictureImaging.TwainSetAutoFeed(False)
                                            oGdPictureImaging.TwainSetAutoScan(False)
                                        End If
                                    Else
                                        oGdPictureImaging.TwainSetAutoFeed(False)
                                        oGdPictureImaging.TwainSetAutoScan(False)
                                    End If
                                Else
                                    ' If the source cannot be reopened, message A35 is shown and
                                    ' the session ends.
                                    XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    blnresponse = False

                                End If
                            Else

                                blnresponse = False
                            End If
                        End If
                    Else
                        ' Unlike the other handler, an acquisition that returns no image shows
                        ' message A35 and ends the loop, instead of going on to check the TWAIN
                        ' state.
                        XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnresponse = False
                    End If
                Loop While blnresponse = True

            End If
        Catch ex As Exception
            ' Any exception ends the session. It is logged and shown on screen only when
            ' show_error is set.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' This block runs on every exit, including the early Exit Sub. It resets the view
            ' heights and closes the TWAIN source.
            dvScan.SetAutoHeightAllView()
            oGdPictureImaging.TwainCloseSource()
        End Try
    End Sub
End Class
End Namespace
