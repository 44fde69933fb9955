' Scans pages from the default TWAIN scanner through GdPicture and splits them into documents. The
' split uses one of four modes picked by intFlSepr: blank pages, a fixed page count, 1D barcode
' types, or ADR template matches. Each document becomes a row in the dsscan "Master" table and is
' registered through profpropbat. Each kept page is written to strScanFolderName and becomes a
' "Child" row with a PNG thumbnail. Form-level fields (ipagecnt, iDocucnt, strDocName, intFlSepr,
' blnresponse) carry state between calls, and enable_disable_Ribbon switches the editing ribbon
' commands on for 0 and off for any other value.
Imports System.IO
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports System.Data.OleDb
Imports GdPicture
Imports System.Math
Imports System.Data.SqlClient
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

#End Region

    ''' <summary>
    ''' Drives a whole batch-scanning session. It picks the separator mode, opens the source and
    ''' applies the scan settings, then acquires pages in a loop. Each page is routed to the current
    ''' or a new document, saved, and turned into a thumbnail. The TWAIN source and source manager
    ''' are always closed in Finally, even when the open fails or an exception is thrown.
    ''' </summary>
    Private Sub BatchScan()
        '*************************************************************************************************
        'Procedure Name         : BatchScan 
        'Function               : batch scanning 
        '**************************************************************************************************        
        Dim blSapator As Boolean
        ' Duplex blank-page tracking: set once a blank back side (even page count) follows a blank
        ' front.
        Dim blSecondBlank As Boolean
        Dim blBlank2 As Boolean
        Dim blBlank1 As Boolean
        ' Set when a blank front side (odd page count) is seen; it is cleared by the next
        ' non-blank page or after a split.
        Dim blFirstBlank As Boolean
        Dim blBarcode As Boolean = False

        Dim intPgCount As Integer = 0
        ' Counts only the pages actually saved into the current document; every split guard checks
        ' it for non-zero so an empty document is never started.
        Dim intCurrentPg As Integer = 0 'initialize  current page = 0 to identify first time document scan.
        Dim blBlank As Boolean = False

        Dim document As DataRow
        Dim s_fld_id As String
        Try
            ' If intFlSepr is not 0 to 3, no mode flag is set, so every page of the session goes
            ' into the first document.
            If intFlSepr = 0 Then
                blBlank1 = True
                blSapator = False
                blBlank2 = False
                blBarcode = False
                ' Implicit string-to-number conversion of the blank threshold; a non-numeric
                ' option throws here and the outer Catch logs it.
                dblBlnkPg = strFlSepOption
            ElseIf intFlSepr = 2 Then
                blBlank2 = True
                blBlank1 = False
                blSapator = False
                blBarcode = False
            ElseIf intFlSepr = 3 Then
                blSapator = True
                blBlank2 = False
                blBlank1 = False
                blBarcode = False
                ' Called before the source is opened so the ADR templates exist when pages are
                ' later compared against arrAdrTmplt.
                Call SetAdrtemplate()
            ElseIf intFlSepr = 1 Then
                blBlank1 = False
                blSapator = False
                blBlank2 = False
                blBarcode = True
                ' Pages per document for the fixed-count split; a value of 0 makes the Mod below
                ' throw DivideByZeroException, which the Catch logs.
                intPgCount = strFlSepOption
            End If
            ' If the source cannot be opened, only message A35 is shown; no document row is
            ' created and Finally still closes TWAIN.
            If oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner) = True Then ' Get scanner if found

                ' The first document row is created before any page arrives, so every mode later
                ' splits only once intCurrentPg shows this document holds pages.
                If blncustomname = False Then
                    strDocName = setdefaultFileName()
                Else
                    strDocName = setFileName()
                End If
                ireverse = 1
                iDocucnt = iDocucnt + 1
                document = dsscan.Tables("Master").NewRow
                ' DocId and OrderId both take the incremented iDocucnt, which is also the value
                ' that Child rows use as their document link.
                document.Item("DocId") = iDocucnt
                document.Item("DocName") = strDocName
                document.Item("OrderId") = iDocucnt
                dsscan.Tables("Master").Rows.Add(document)
                ' A focused node whose Path is "DV" stands for the root, so the folder id comes
                ' from strfolderid instead of the node.
                If trvBatLocation.FocusedNode("Path") = "DV" Then
                    s_fld_id = strfolderid
                Else
                    s_fld_id = trvBatLocation.FocusedNode("Path")
                End If
                profpropbat.setFiledetailsprofiledata(iDocucnt.ToString, strDocName, s_fld_id, section, txtBatDesc.EditValue, "", ProfileProperties.OCRProf.NotdoOCRImport)
                ' With the scanner UI off, brightness, paper size, resolution and mode are pushed
                ' by code and the dialog is hidden; with it on, the driver dialog supplies them.
                If chkBatUI.Checked = False Then ' Setting rquired twain settings as per the selection by user instead of dialog.
                    oGdPictureImaging.TwainSetAutoSize(False)
                    setBrit_cont_thresh()
                    setpapersize()
                    setresolution()
                    setscanmode()
                    oGdPictureImaging.TwainSetHideUI(True)
                Else
                    oGdPictureImaging.TwainSetAutoSize(True)
                    oGdPictureImaging.TwainSetHideUI(False)
                End If
                ' Feeder mode turns on auto-feed and auto-scan together, so several pages can be
                ' transferred from one acquisition.
                If blnfeeder Then
                    oGdPictureImaging.TwainSelectFeeder(True)
                    oGdPictureImaging.TwainSetAutoFeed(True)
                    oGdPictureImaging.TwainSetAutoScan(True)
                Else
                    oGdPictureImaging.TwainSelectFeeder(False)
                    oGdPictureImaging.TwainSetAutoFeed(False)
                    oGdPictureImaging.TwainSetAutoScan(False)
                End If
                If chkDplx.Checked Then ' Setting duplex if any
                    oGdPictureImaging.TwainEnableDuplex(True)
                Else
                    oGdPictureImaging.TwainEnableDuplex(False)
                End If
                If chkAutoDeskew.Checked Then
                    oGdPictureImaging.TwainSetAutomaticDeskew(True)
                Else
                    oGdPictureImaging.TwainSetAutomaticDeskew(False)
                End If
                If chkHdIndi.Checked Then
                    oGdPictureImaging.TwainSetIndicators(False)
                Else
                    oGdPictureImaging.TwainSetIndicators(True)
                End If
                ' Format index 0 (CCITT4 TIFF) needs bi-tonal pixels, so black-and-white is forced
                ' only for that choice.
                If cmbBatFileFormat.SelectedIndex = 0 Then
                    oGdPictureImaging.TwainSetPixelType(TwainPixelType.TWPT_BW)
                End If
                ' strfilename is a format pattern: ipagecnt fills {0}, so page 7 in JPEG mode
                ' becomes strScanFolderName & "_tmpScan7.jpg". TIFF choices allow multi-transfer;
                ' JPEG, BMP and PNG turn it off.
                If (cmbBatFileFormat.SelectedIndex = 0 Or cmbBatFileFormat.SelectedIndex = 1) Then
                    oGdPictureImaging.TwainSetMultiTransfer(True)
                    oGdPictureImaging.TiffOpenMultiPageForWrite(True)
                    strfilename = "_tmpScan{0}.tif"
                ElseIf (cmbBatFileFormat.SelectedIndex = 2) Then
                    strfilename = "_tmpScan{0}.tif"
                    oGdPictureImaging.TwainSetMultiTransfer(True)
                ElseIf (cmbBatFileFormat.SelectedIndex) = 3 Then
                    strfilename = "_tmpScan{0}.jpg"
                    oGdPictureImaging.TwainSetMultiTransfer(False)
                ElseIf (cmbBatFileFormat.SelectedIndex) = 4 Then
                    strfilename = "_tmpScan{0}.bmp"
                    oGdPictureImaging.TwainSetMultiTransfer(False)
                ElseIf (cmbBatFileFormat.SelectedIndex = 5) Then
                    strfilename = "_tmpscan{0}.png"
                    oGdPictureImaging.TwainSetMultiTransfer(False)
                End If

                Do
                    ' A return of 0 means no image was acquired; the Else branch then shows A35,
                    ' clears blnresponse and leaves the loop.
                    m_imageid = oGdPictureImaging.TwainAcquireToGdPictureImage(Me.Handle)
                    If m_imageid <> 0 Then 'Allotted Image ID
                        ScanPref(m_imageid)
                        ' ipagecnt counts every acquired page, skipped blanks included, so file
                        ' names and page-count boundaries follow scan order rather than saved
                        ' pages.
                        ipagecnt = ipagecnt + 1
                        If blBlank1 Then
                            ' Duplex pairs are judged by parity: odd ipagecnt is a front side,
                            ' even is a back side. A blank front then a blank back sets both
                            ' flags, and the split fires on the next page. Example: pages 1 and 2
                            ' blank leave both flags set, so page 3 splits and becomes the first
                            ' page of the new document.
                            If chkDplx.Checked Then
                                If oGdPictureImaging.IsBlank(m_imageid, dblBlnkPg) Then
                                    If blFirstBlank And blSecondBlank Then
                                        blBlank = True
                                        If ipagecnt Mod 2 <> 0 Then
                                            blFirstBlank = True : blSecondBlank = False
                                        Else
                                            blSecondBlank = True
                                        End If
                                    Else
                                        If ipagecnt Mod 2 <> 0 Then
                                            blFirstBlank = True : blSecondBlank = False
                                        Else
                                            blSecondBlank = True
                                        End If
                                        blBlank = False
                                    End If
                                Else
                                    ' The page after a blank pair triggers the split even when it
                                    ' has content; any other non-blank page just clears the pair.
                                    If blFirstBlank And blSecondBlank Then
                                        blBlank = True
                                    Else
                                        blFirstBlank = False : blSecondBlank = False : blBlank = False
                                    End If
                                End If
                            ElseIf oGdPictureImaging.IsBlank(m_imageid, dblBlnkPg) Then
                                blBlank = True
                            End If
                            If blBlank Then
                                ' A blank page arriving before the current document has any saved
                                ' page starts no new document, but the flags are still reset
                                ' below.
                                If intCurrentPg <> 0 Then
                                    If blncustomname = False Then
                                        strDocName = setdefaultFileName()
                                    Else
                                        strDocName = setFileName()
                                    End If
                                    iDocucnt = iDocucnt + 1
                                    document = dsscan.Tables("Master").NewRow
                                    document.Item("DocId") = iDocucnt
                                    document.Item("DocName") = strDocName
                                    document.Item("OrderId") = iDocucnt
                                    dsscan.Tables("Master").Rows.Add(document)
                                    If trvBatLocation.FocusedNode("Path") = "DV" Then
                                        s_fld_id = strfolderid
                                    Else
                                        s_fld_id = trvBatLocation.FocusedNode("Path")
                                    End If
                                    profpropbat.setFiledetailsprofiledata(iDocucnt.ToString, strDocName, s_fld_id, section, txtBatDesc.EditValue, "", ProfileProperties.OCRProf.NotdoOCRImport)
                                    intCurrentPg = 0
                                End If
                                ' The flags are cleared after every split decision so the next
                                ' blank pair has to be seen from the start again.
                                blFirstBlank = False : blSecondBlank = False : blBlank = False
                            End If
                        ElseIf blBarcode Then
                            ' Splits on pages 1, 1+n, 1+2n… for n = intPgCount; with n = 3, pages
                            ' 4 and 7 start new documents. Page 1 is passed over because
                            ' intCurrentPg is still 0. ipagecnt is not reset in this method, so
                            ' the boundaries count from its value on entry.
                            If (ipagecnt - 1) Mod intPgCount = 0 Then
                                If intCurrentPg <> 0 Then
                                    intCurrentPg = 0
                                    If blncustomname = False Then
                                        strDocName = setdefaultFileName()
                                    Else
                                        strDocName = setFileName()
                                    End If
                                    iDocucnt = iDocucnt + 1
                                    document = dsscan.Tables("Master").NewRow
                                    document.Item("DocId") = iDocucnt
                                    document.Item("DocName") = strDocName
                                    document.Item("OrderId") = iDocucnt
                                    dsscan.Tables("Master").Rows.Add(document)
                                    If trvBatLocation.FocusedNode("Path") = "DV" Then
                                        s_fld_id = strfolderid
                                    Else
                                        s_fld_id = trvBatLocation.FocusedNode("Path")
                                    End If
                                    profpropbat.setFiledetailsprofiledata(iDocucnt.ToString, strDocName, s_fld_id, section, txtBatDesc.EditValue, "", ProfileProperties.OCRProf.NotdoOCRImport)
                                End If
                            End If

                        ElseIf blBlank2 AndAlso intCurrentPg <> 0 Then
                            ' The region of interest is set to the full image so the 1D reader
                            ' searches the whole page.
                            oGdPictureImaging.SetROI(0, 0, oGdPictureImaging.GetWidth(m_imageid), oGdPictureImaging.GetHeight(m_imageid))
                            oGdPictureImaging.Barcode1DReaderDoScan(m_imageid)
                            If oGdPictureImaging.GetStat() = GdPictureStatus.OK Then
                                ' strFlSepOption here holds comma-separated barcode type numbers,
                                ' e.g. "3,7". A barcode's type enum is turned to its integer text
                                ' and checked against this list.
                                Dim arrStr As String() = strFlSepOption.Split(","c)
                                Dim objIndex As Integer
                                objIndex = oGdPictureImaging.Barcode1DReaderGetBarcodeCount()
                                If objIndex > 0 Then
                                    ' Barcode indexes run from 1 to the count; Exit For stops at
                                    ' the first matching barcode so a page starts at most one new
                                    ' document.
                                    For i As Integer = 1 To objIndex
                                        If arrStr.Contains(CStr(CInt(oGdPictureImaging.Barcode1DReaderGetBarcodeType(i)))) Then
                                            intCurrentPg = 0
                                            If blncustomname = False Then
                                                strDocName = setdefaultFileName()
                                            Else
                                                strDocName = setFileName()
                                            End If
                                            iDocucnt = iDocucnt + 1
                                            document = dsscan.Tables("Master").NewRow
                                            document.Item("DocId") = iDocucnt
                                            document.Item("DocName") = strDocName
                                            document.Item("OrderId") = iDocucnt
                                            dsscan.Tables("Master").Rows.Add(document)
                                            If trvBatLocation.FocusedNode("Path") = "DV" Then
                                                s_fld_id = strfolderid
                                            Else
                                                s_fld_id = trvBatLocation.FocusedNode("Path")
                                            End If
                                            profpropbat.setFiledetailsprofiledata(iDocucnt.ToString, strDocName, s_fld_id, section, txtBatDesc.EditValue, "", ProfileProperties.OCRProf.NotdoOCRImport)
                                            Exit For
                                        End If
                                    Next
                                End If
                                ' Clears the reader results after each successful read so barcodes
                                ' from this page do not remain for the next page.
                                oGdPictureImaging.Barcode1DReaderClear()
                            End If
                        ElseIf blSapator AndAlso intCurrentPg <> 0 Then
                            ' ADR mode starts a new document only when the closest template is one
                            ' of arrAdrTmplt and the last confidence reaches ADRPercent; a close
                            ' match below the threshold is ignored.
                            Dim templateId As Integer = oGdPictureImaging.ADRGetCloserTemplateForGdPictureImage(m_imageid)
                            If arrAdrTmplt.Contains(templateId) AndAlso (oGdPictureImaging.ADRGetLastConfidence >= ADRPercent) Then
                                intCurrentPg = 0
                                If blncustomname = False Then
                                    strDocName = setdefaultFileName()
                                Else
                                    strDocName = setFileName()
                                End If

                                iDocucnt = iDocucnt + 1
                                document = dsscan.Tables("Master").NewRow
                                document.Item("DocId") = iDocucnt
                                document.Item("DocName") = strDocName
                                document.Item("OrderId") = iDocucnt
                                dsscan.Tables("Master").Rows.Add(document)
                                If trvBatLocation.FocusedNode("Path") = "DV" Then
                                    s_fld_id = strfolderid
                                Else
                                    s_fld_id = trvBatLocation.FocusedNode("Path")
                                End If
                                profpropbat.setFiledetailsprofiledata(iDocucnt.ToString, strDocName, s_fld_id, section, txtBatDesc.EditValue, "", ProfileProperties.OCRProf.NotdoOCRImport)
                            End If
                        End If

                        'add an row to memory table and show it in the ui.
                        If chkSkpBlnkPg.Checked = False OrElse (chkSkpBlnkPg.Checked AndAlso oGdPictureImaging.IsBlank(m_imageid, spnBlnkPg.Value) = False) Then ' Save image after scanning.
                            Dim var As String = String.Format(strfilename, ipagecnt)
                            ' Counted before saving, so any later page of this document sees a
                            ' non-zero intCurrentPg and may split.
                            intCurrentPg = intCurrentPg + 1
                            Select Case cmbBatFileFormat.SelectedIndex

                                Case 0
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & var, TiffCompression.TiffCompressionCCITT4)
                                    ' icompression records 1 for CCITT4 and 0 for LZW; the JPEG,
                                    ' BMP and PNG cases leave it unchanged.
                                    icompression = 1
                                Case 1
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & var, TiffCompression.TiffCompressionLZW)
                                    icompression = 0
                                Case 2
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & var, TiffCompression.TiffCompressionLZW)
                                    icompression = 0
                                Case 3
                                    oGdPictureImaging.SaveAsJPEG(m_imageid, strScanFolderName & var)
                                Case 4
                                    oGdPictureImaging.SaveAsBMP(m_imageid, strScanFolderName & var)
                                Case 5
                                    oGdPictureImaging.SaveAsPNG(m_imageid, strScanFolderName & var)
                            End Select

                            Dim var2 As DataRow
                            var2 = dsscan.Tables("Child").NewRow
                            ' Child columns are: page id from dvScan.GetMaxPageId, owning document
                            ' id, scan sequence number, full file path, and PNG thumbnail bytes.
                            var2.Item(0) = dvScan.GetMaxPageId
                            var2.Item(1) = iDocucnt
                            var2.Item(2) = ipagecnt
                            var2.Item(3) = strScanFolderName & var

                            ' The thumbnail is a separate GdPicture image sized picwd by picht, so
                            ' it is released on its own below.
                            Dim iThumb As Integer = oGdPictureImaging.CreateThumbnailHQ(m_imageid, picwd, picht, Color.Transparent)
                            Dim picBmp As Bitmap = oGdPictureImaging.GetBitmapFromGdPictureImage(iThumb)
                            Dim ms As New IO.MemoryStream
                            picBmp.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                            var2.Item(4) = ms.GetBuffer
                            ms.Close() : ms.Dispose()
                            picBmp.Dispose()
                            dsscan.Tables("Child").Rows.Add(var2)
                            ' AcceptChanges marks the new page row unchanged right away, so it
                            ' does not show up as a pending addition.
                            dsscan.Tables("Child").AcceptChanges()
                            oGdPictureImaging.ReleaseGdPictureImage(iThumb)
                            dvScan.ViewExpandAll()
                            MainModule.OptimizeMemory()
                        ElseIf chkSkpBlnkPg.Checked AndAlso oGdPictureImaging.IsBlank(m_imageid, spnBlnkPg.Value) Then
                            ' A dropped blank page is not saved or listed; the only trace is that
                            ' the blank-page status item is made visible.
                            tbstBlbkPg.Visibility = BarItemVisibility.Always
                        End If
                        ' Every acquired image is released here, whether it was saved or skipped.
                        oGdPictureImaging.ReleaseGdPictureImage(m_imageid)
                    Else
                        XtraMessageBox.Show(MainModule.Message("A35"), ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnresponse = False
                        Exit Do
                    End If
                    ' A state at or below source-enabled means no transfer is pending, so the user
                    ' is asked how to go on. Otherwise blnresponse stays True and the loop fetches
                    ' the next page from the feeder.
                    If oGdPictureImaging.TwainGetState <= TwainState.TWAIN_SOURCE_ENABLED Then
                        Dim objrdr As New frmdialogscan(ireverse, blndonescanning)
                        Dim choice As Integer
                        ' Checks run in order, so a later true flag overrides an earlier one.
                        ' Closing the dialog without OK counts as done, and OK with no flag set
                        ' leaves choice 0, which continues scanning.
                        If objrdr.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            If objrdr.blnscanmore = True Then
                                choice = 1
                            End If
                            If objrdr.blnreverseside = True Then
                                choice = 2
                            End If
                            If objrdr.blndonescanning = True Then
                                choice = 3
                            End If
                        Else
                            choice = 3
                        End If
                        objrdr.Dispose()
                        If choice <> 3 Then
                            blnresponse = True
                            If choice = 2 Then
                                ireverse = 1
                            End If
                            ' The source was released after the last transfer, so it is reopened
                            ' and the UI, feeder, duplex, deskew, indicator and pixel settings are
                            ' applied again before the next acquisition.
                            If oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner) Then
                                If chkBatUI.Checked = False Then ' Setting rquired twain settings as per the selection by user instead of dialog.
                                    oGdPictureImaging.TwainSetAutoSize(False)
                                    setBrit_cont_thresh()
                                    setpapersize()
                                    setresolution()
                                    setscanmode()
                                Else
                                    oGdPictureImaging.TwainSetAutoSize(True)
                                End If
                                If chkBatUI.Checked Then
                                    oGdPictureImaging.TwainSetHideUI(False)
                                Else
                                    oGdPictureImaging.TwainSetHideUI(True)
                                End If
                                If blnfeeder Then
                                    oGdPictureImaging.TwainSelectFeeder(True)
                                    oGdPictureImaging.TwainSetAutoFeed(True)
                                    oGdPictureImaging.TwainSetAutoScan(True)
                                Else
                                    oGdPictureImaging.TwainSelectFeeder(False)
                                    oGdPictureImaging.TwainSetAutoFeed(False)
                                    oGdPictureImaging.TwainSetAutoScan(False)
                                End If
                                If chkDplx.Checked Then ' Setting duplex if any
                                    oGdPictureImaging.TwainEnableDuplex(True)
                                Else
                                    oGdPictureImaging.TwainEnableDuplex(False)
                                End If
                                If chkAutoDeskew.Checked Then 'Set Automatic deskew if true(selected)
                                    oGdPictureImaging.TwainSetAutomaticDeskew(True)
                                Else
                                    oGdPictureImaging.TwainSetAutomaticDeskew(False)
                                End If
                                If chkHdIndi.Checked Then ' Hide Scanner indicators during scan time
                                    oGdPictureImaging.TwainSetIndicators(False)
                                Else
                                    oGdPictureImaging.TwainSetIndicators(True)
                                End If
                                If cmbBatFileFormat.SelectedIndex = 0 Then
                                    oGdPictureImaging.TwainSetPixelType(TwainPixelType.TWPT_BW)
                                End If
                            Else
                                ' A failed reopen ends the loop by clearing blnresponse after
                                ' showing A35.
                                XtraMessageBox.Show(MainModule.Message("A35"), ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                blnresponse = False
                            End If
                        Else
                            blnresponse = False
                        End If
                    Else
                        blnresponse = True
                    End If
                Loop Until blnresponse = False

            Else
                XtraMessageBox.Show(MainModule.Message("A35"), ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' ireverse is reset only on the normal path; when an exception occurs it keeps the
            ' value it had.
            ireverse = 0
        Catch ex As Exception
            ' Every exception is logged; the full text is shown to the user only when show_error
            ' is set.
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        Finally
            ' Row heights are recalculated in Finally so thumbnails added before a failure are
            ' still shown at full size.
            dvScan.SetAutoHeightAllView()
            oGdPictureImaging.TwainCloseSource() 'Close source/ release twain access.
            oGdPictureImaging.TwainCloseSourceManager(Me.Handle)
        End Try
    End Sub

#Region "Enable_Disable Ribbon Controls"
    ''' <summary>
    ''' Argument 0 enables the page and document editing commands; any other value disables them.
    ''' </summary>
    Private Sub enable_disable_Ribbon(ByVal i As Short)
        If i = 0 Then


            tbtnThumbnail.Enabled = True
            tbtnCut.Enabled = True
            tbtnCopy.Enabled = True
            ' Paste follows blnPasteEnable, so the ribbon and popup Paste stay off until there is
            ' something to paste.
            If blnPasteEnable Then
                tbtnPaste.Enabled = True
                poptbtnPaste.Enabled = True
            Else
                tbtnPaste.Enabled = False
                poptbtnPaste.Enabled = False
            End If
            tbtnRotateleft.Enabled = True
            tbtnRotateright.Enabled = True
            tbtnDelPg.Enabled = True
            tbtnDeletetillend.Enabled = True
            tbtnDeleteDoc.Enabled = True
            tbtnDelblnkpg.Enabled = True
            tbtnDeleteBlnkPg.Enabled = True
            ' Split is switched on only in the split batch format (index 1); in other formats this
            ' branch leaves both split buttons as they were.
            If rdgScanner.SelectedIndex = 1 Then ' if files are splitted Batch file format then only user can experience rest of the functions.
                tbtnSplit.Enabled = True
                poptbtnSplit.Enabled = True
            End If

            tbtnReplaceRescan.Enabled = True
            tbtnInsertRescan.Enabled = True
            tbtnReplaceSelRescan.Enabled = True
            ' Undo and Reset are switched on only once blnscanstart is set; otherwise they keep
            ' their current state.
            If blnscanstart = True Then
                tbtnUndo.Enabled = True
                tbtnReset.Enabled = True
            End If
            ' Merge previous and next follow the scanner format both ways: on for index 1 and off
            ' for any other index.
            If rdgScanner.SelectedIndex = 1 Then
                tbtnMrgPrev.Enabled = True
                tbtnMrgNext.Enabled = True
            Else
                tbtnMrgPrev.Enabled = False
                tbtnMrgNext.Enabled = False
            End If
            tbtnScanSettings.Enabled = True
        Else
            tbtnThumbnail.Enabled = False
            tbtnCut.Enabled = False
            tbtnCopy.Enabled = False
            tbtnPaste.Enabled = False
            poptbtnPaste.Enabled = False
            tbtnRotateleft.Enabled = False
            tbtnRotateright.Enabled = False
            tbtnDelPg.Enabled = False
            tbtnDeletetillend.Enabled = False
            tbtnDeleteDoc.Enabled = False
            tbtnDelblnkpg.Enabled = False
            ' The popup Split is disabled only in format index 1, while the ribbon Split below is
            ' disabled in every case.
            If rdgScanner.SelectedIndex = 1 Then ' if files are splitted Batch file format then only user can experience rest of the functions.
                poptbtnSplit.Enabled = False
            End If
            tbtnDeleteBlnkPg.Enabled = False
            tbtnSplit.Enabled = False
            tbtnReplaceRescan.Enabled = False
            tbtnInsertRescan.Enabled = False
            tbtnReplaceSelRescan.Enabled = False
            tbtnUndo.Enabled = False
            tbtnReset.Enabled = False
            tbtnMrgPrev.Enabled = False
            tbtnMrgNext.Enabled = False
            tbtnScanSettings.Enabled = False
        End If

    End Sub

#End Region

End Class

End Namespace
