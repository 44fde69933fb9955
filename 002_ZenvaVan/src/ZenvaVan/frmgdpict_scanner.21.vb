' Scans pages from a TWAIN source into per-page image files and splits the stream into documents.
' The pages and documents are kept in the Master (documents) and Child (pages) tables of dsscan,
' which dvScan displays. BatchScan_scanmore configures the source from the form's controls, then
' loops over acquired pages. Each page may start a new document by blank page, fixed page count,
' barcode type or matched template, and is then saved to its own numbered folder with a thumbnail
' row. Counters shared across calls (iDocucnt for document ids, ipagecnt for folder numbers,
' pkChangeid for change groups) only grow, which keeps ids and folders distinct. The remaining
' routines delete blank pages with change logging, and keep the profile panel and the section
' lookup in step with the selected document and location.
#Region "Imports"
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors
Imports System.Data
Imports System.Collections.Generic
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraTabbedMdi
Imports DevExpress.XtraNavBar
Imports System.Collections
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports System.Data.Odbc
Imports System.Xml.Serialization
Imports System.Net.Mail
Imports System.ServiceProcess
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Timers
Imports GdPicture
Imports GalbeRio.ModMain
#End Region

Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region " separators "
    ''' <summary>
    ''' Runs one batch scanning session. The separator mode is fixed from intFlSepr, and the first
    ''' document is registered before the source is opened. Each acquired page is then tested
    ''' against that mode before it is saved. The TWAIN source and source manager are closed in
    ''' Finally whatever happens.
    ''' </summary>
    Private Sub BatchScan_scanmore()
        Dim iCurImgcnt As Integer = 0
        Dim iseperator As Integer = 0
        ' Pages saved into the current document since it was started; every split requires this to
        ' be non-zero and resets it to 0, so a trigger on a document's first page never creates an
        ' empty document.
        Dim idocmerge As Integer = 0
        Dim blnfoundblnkpg As Boolean
        ' Duplex blank tracking: blndupEvenpage is set by a blank odd-numbered page and
        ' blndupoddpage by a blank even-numbered page; both set means a blank front and back were
        ' seen.
        Dim blndupEvenpage As Boolean
        Dim blndupoddpage As Boolean
        Dim blnBardcod As Boolean
        Dim blnblnkpage As Boolean
        Dim blnautosep As Boolean
        Dim blnadrtemplate As Boolean
        Dim dr As DataRow
        Dim strSaveFile As String
        ' Outcome of the continue prompt: 1 scan more, 2 reverse side, 3 done.
        Dim iAction As Integer = 0

        Try
            '-- for blank page

            If intFlSepr = 0 Then
                ' Mode 0 reads its blank threshold from strFlSepOption, and modes 1 and 2 reuse
                ' the same option as a page count and a barcode type list. Any other intFlSepr
                ' value leaves all four flags False, so every page goes into one document.
                blnblnkpage = True
                blnBardcod = False
                blnadrtemplate = False
                blnautosep = False
                dblBlnkPg = strFlSepOption
            ElseIf intFlSepr = 2 Then
                '-- for barcode
                blnBardcod = True
                blnblnkpage = False
                blnautosep = False
                blnadrtemplate = False
            ElseIf intFlSepr = 3 Then
                '-- for template
                blnadrtemplate = True
                blnBardcod = False
                blnblnkpage = False
                blnautosep = False
                ' Template mode prepares its templates once, here, before any page is compared
                ' against arrAdrTmplt.
                SetAdrtemplate()
            ElseIf intFlSepr = 1 Then
                '-- for Autoseparation

                blnblnkpage = False
                blnBardcod = False
                blnadrtemplate = False
                blnautosep = True
                ' strFlSepOption becomes the number of pages per document; a value of zero makes
                ' the Mod in the loop throw, ending the session in the Catch.
                iseperator = strFlSepOption
            End If
            ' ireverse is handed to frmdialogscan at every prompt and set back to 0 after the
            ' loop.
            ireverse = 1

            iCurImgcnt = 0
            ' The first document gets the next iDocucnt as both DocId and OrderId, so with 4
            ' documents already present it becomes 5.
            If blncustomname = False Then
                strDocName = setdefaultFileName()
            Else
                strDocName = setFileName()
            End If
            iDocucnt += 1
            dr = dsscan.Tables("Master").NewRow
            dr("DocId") = iDocucnt
            dr("DocName") = strDocName
            dr("OrderId") = iDocucnt
            dsscan.Tables("Master").Rows.Add(dr)
            Dim strBatFlLoc As String
            ' A focused location of "DV" means the current strfolderid; any other node's Path is
            ' used as the destination as it stands.
            If (trvBatLocation.FocusedNode("Path") = "DV") Then
                strBatFlLoc = strfolderid
            Else
                strBatFlLoc = trvBatLocation.FocusedNode("Path")
            End If

            ' The batch profile panel receives the new document's id, name, location, section and
            ' description.
            profpropbat.setFiledetailsprofiledata(iDocucnt.ToString, strDocName, strBatFlLoc, section, txtBatDesc.EditValue, "", ProfileProperties.OCRProf.NotdoOCRImport)

            ' If the source cannot be opened, message A35 is shown and nothing is scanned; the
            ' document row created above remains.
            If oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner) Then
                ' With the device UI hidden, the form's own brightness, contrast, threshold,
                ' paper, resolution and mode settings are sent to the source; with the UI shown,
                ' auto-size is turned on and those settings are not sent.
                If chkBatUI.Checked = False Then
                    oGdPictureImaging.TwainSetAutoSize(False)
                    setBrit_cont_thresh()

                    setpapersize()

                    setresolution()

                    setscanmode()

                Else
                    oGdPictureImaging.TwainSetAutoSize(True)
                End If

                '-- To display the interface of the device
                If chkBatUI.Checked = True Then
                    oGdPictureImaging.TwainSetHideUI(False)
                Else
                    oGdPictureImaging.TwainSetHideUI(True)
                End If
                ' blnfeeder turns feeder selection, auto feed and auto scan on together, or all
                ' three off.
                If blnfeeder = True Then
                    oGdPictureImaging.TwainSelectFeeder(True)
                    oGdPictureImaging.TwainSetAutoFeed(True)
                    oGdPictureImaging.TwainSetAutoScan(True)

                Else
                    oGdPictureImaging.TwainSelectFeeder(False)
                    oGdPictureImaging.TwainSetAutoFeed(False)
                    oGdPictureImaging.TwainSetAutoScan(False)

                End If

                '------ To set the duplex feeder

                If chkDplx.Checked = True Then
                    oGdPictureImaging.TwainEnableDuplex(True)
                Else
                    oGdPictureImaging.TwainEnableDuplex(False)

                End If

                '-- To set the automatic deskew
                If chkAutoDeskew.Checked = True Then
                    oGdPictureImaging.TwainSetAutomaticDeskew(True)
                Else
                    oGdPictureImaging.TwainSetAutomaticDeskew(False)
                End If

                '-- To set  the state of the indicators of the image source
                If chkHdIndi.Checked Then
                    oGdPictureImaging.TwainSetIndicators(False)
                Else
                    oGdPictureImaging.TwainSetIndicators(True)
                End If


                ' Index 0 is saved as CCITT4 TIFF, so the source is asked for black-and-white
                ' pixels to match that bilevel compression.
                If cmbBatFileFormat.SelectedIndex = 0 Then
                    oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwainPT_BW)
                End If

                ' Multi-transfer is enabled only for the TIFF formats (indexes 0 to 2). Every page
                ' is written under its own folder, so the same temporary file name serves all
                ' pages.
                If ((cmbBatFileFormat.SelectedIndex = 0) Or (cmbBatFileFormat.SelectedIndex = 1)) Then
                    oGdPictureImaging.TwainSetMultiTransfer(True)
                    oGdPictureImaging.TiffOpenMultiPageForWrite(True)
                    strfilename = "EtmpScan0.tif"
                ElseIf cmbBatFileFormat.SelectedIndex = 2 Then
                    strfilename = "EtmpScan0.tif"
                    oGdPictureImaging.TwainSetMultiTransfer(True)
                ElseIf cmbBatFileFormat.SelectedIndex = 3 Then
                    strfilename = "EtmpScan0.jpg"
                    oGdPictureImaging.TwainSetMultiTransfer(False)
                ElseIf cmbBatFileFormat.SelectedIndex = 4 Then
                    strfilename = "EtmpScan0.bmp"
                    oGdPictureImaging.TwainSetMultiTransfer(False)
                ElseIf cmbBatFileFormat.SelectedIndex = 5 Then
                    strfilename = "Etmpscan0.png"
                    oGdPictureImaging.TwainSetMultiTransfer(False)
                End If

                ' One pkChangeid step per session; blank-page deletion takes its change-group ids
                ' from the same counter.
                pkChangeid += 1
                Do
                    'scanning 
                    m_imageid = oGdPictureImaging.TwainAcquireToGdPictureImage(Me.Handle)
                    ' A zero image id means no image came back; message A35 is shown and the loop
                    ' ends.
                    If m_imageid <> 0 Then
                        ScanPref(m_imageid)
                        ' iCurImgcnt counts every acquired page, including pages later skipped as
                        ' blank, and drives both the auto-separation test and the page folder
                        ' number.
                        iCurImgcnt += 1
                        If blnblnkpage Then
                            ' Duplex needs a blank odd page followed by a blank even page, and the
                            ' split happens on the page after that pair. For example, blank pages
                            ' 3 and 4 set blndupEvenpage and then blndupoddpage. Page 5 then finds
                            ' both set and starts a new document, while pages 3 and 4 stay in the
                            ' previous document unless skipped. A blank even page after a blank
                            ' odd page completes the pair; any page that is not blank without both
                            ' flags set clears them.
                            If chkDplx.Checked = True Then
                                If oGdPictureImaging.IsBlank(m_imageid, dblBlnkPg) Then
                                    ' Parity flags set in this branch are cleared again below once
                                    ' the split has been handled.
                                    If blndupEvenpage = True And blndupoddpage = True Then
                                        blnfoundblnkpg = True
                                        If iCurImgcnt Mod 2 <> 0 Then
                                            blndupEvenpage = True
                                            blndupoddpage = False
                                        Else
                                            blndupoddpage = True
                                        End If
                                    Else
                                        If iCurImgcnt Mod 2 <> 0 Then
                                            blndupEvenpage = True
                                            blndupoddpage = False
                                        Else
                                            blndupoddpage = True
                                        End If
                                        blnfoundblnkpg = False

                                    End If
                                Else

                                    If blndupEvenpage = True And blndupoddpage = True Then
                                        blnfoundblnkpg = True

                                    Else

                                        blndupEvenpage = False
                                        blndupoddpage = False
                                        blnfoundblnkpg = False
                                    End If
                                End If
                            Else

                                '-- for simplex
                                If oGdPictureImaging.IsBlank(m_imageid, dblBlnkPg) Then
                                    ' In simplex the blank page itself triggers the split, if the
                                    ' current document has pages (blnfoundblnkpg is cleared below
                                    ' either way); the blank page is then saved as the first page of
                                    ' the new document unless blank-page skipping removes it.
                                    blnfoundblnkpg = True
                                End If

                            End If
                            '-- to set the folder for the blankpage
                            If blnfoundblnkpg Then
                                ' The duplex and found flags are cleared after every trigger, even
                                ' when idocmerge is 0 because the blank pages were skipped, so a
                                ' handled blank pair never carries over to the next page.
                                If idocmerge <> 0 Then
                                    If blncustomname = False Then
                                        strDocName = setdefaultFileName()
                                    Else
                                        strDocName = setFileName()
                                    End If
                                    iDocucnt += 1
                                    dr = dsscan.Tables("Master").NewRow
                                    dr("DocId") = iDocucnt
                                    dr("DocName") = strDocName
                                    dr("OrderId") = iDocucnt
                                    dsscan.Tables("Master").Rows.Add(dr)
                                    Dim strpath As String
                                    If (trvBatLocation.FocusedNode("Path") = "DV") Then
                                        strpath = strfolderid
                                    Else
                                        strpath = trvBatLocation.FocusedNode("Path")
                                    End If

                                    profpropbat.setFiledetailsprofiledata(iDocucnt.ToString, strDocName, strpath, section, txtBatDesc.EditValue, "", ProfileProperties.OCRProf.NotdoOCRImport)

                                    idocmerge = 0
                                End If
                                blndupEvenpage = False
                                blndupoddpage = False
                                blnfoundblnkpg = False
                            End If

                        ElseIf blnautosep Then
                            '-- for Auto separation
                            If (iCurImgcnt - 1) Mod iseperator = 0 Then
                                ' Auto separation triggers on pages 1, n+1, 2n+1 and so on; with n
                                ' = 3, page 4 gives (4-1) Mod 3 = 0 and starts a new document,
                                ' while page 1 is ignored because idocmerge is still 0. Skipped
                                ' blank pages still count, so a document can end up with fewer
                                ' than n pages.
                                If idocmerge <> 0 Then
                                    idocmerge = 0
                                    If blncustomname = False Then
                                        strDocName = setdefaultFileName()
                                    Else
                                        strDocName = setFileName()
                                    End If
                                    iDocucnt += 1
                                    dr = dsscan.Tables("Master").NewRow
                                    dr("DocId") = iDocucnt
                                    dr("DocName") = strDocName
                                    dr("OrderId") = iDocucnt
                                    dsscan.Tables("Master").Rows.Add(dr)
                                    Dim strBatFID As String
                                    If (trvBatLocation.FocusedNode("Path") = "DV") Then
                                        strBatFID = strfolderid
                                    Else
                                        strBatFID = trvBatLocation.FocusedNode("Path")
                                    End If

                                    profpropbat.setFiledetailsprofiledata(iDocucnt.ToString, strDocName, strBatFID, section, txtBatDesc.EditValue, "", ProfileProperties.OCRProf.NotdoOCRImport)
                                End If

                            End If
                        ElseIf blnBardcod Then
                            '-- for barcode
                            If idocmerge <> 0 Then
                                ' The region of interest is set to the full page so the barcode
                                ' reader searches the whole image.
                                oGdPictureImaging.SetROI(0, 0, oGdPictureImaging.GetWidth(m_imageid), oGdPictureImaging.GetHeight(m_imageid))
                                Dim st As GdPictureStatus
                                Dim arrBardcod As String()
                                st = oGdPictureImaging.Barcode1DReaderDoScan(m_imageid)

                                If st = GdPictureStatus.OK Then
                                    ' strFlSepOption holds comma-separated barcode type numbers. A
                                    ' page starts a new document when any barcode found on it has
                                    ' one of those types, compared as the type's integer value in
                                    ' text form. The barcode page itself becomes the first page of
                                    ' the new document.
                                    arrBardcod = strFlSepOption.Split(","c)
                                    Dim lg As Integer = oGdPictureImaging.Barcode1DReaderGetBarcodeCount()
                                    If lg > 0 Then
                                        ' Barcode indexes run from 1 to the count; Exit For stops
                                        ' at the first match, so one page creates at most one
                                        ' document.
                                        For ik As Integer = 1 To lg
                                            If arrBardcod.Contains(CStr(CInt(oGdPictureImaging.Barcode1DReaderGetBarcodeType(ik)))) Then
                                                idocmerge = 0
                                                If blncustomname = False Then
                                                    strDocName = setdefaultFileName()
                                                Else
                                                    strDocName = setFileName()
                                                End If
                                                iDocucnt += 1
                                                dr = dsscan.Tables("Master").NewRow
                                                dr("DocId") = iDocucnt
                                                dr("DocName") = strDocName
                                                dr("OrderId") = iDocucnt
                                                dsscan.Tables("Master").Rows.Add(dr)
                                                Dim strsepfid As String
                                                If (trvBatLocation.FocusedNode("Path") = "DV") Then
                                                    strsepfid = strfolderid
                                                Else
                                                    strsepfid = trvBatLocation.FocusedNode("Path")
                                                End If

                                                profpropbat.setFiledetailsprofiledata(iDocucnt.ToString, strDocName, strsepfid, section, txtBatDesc.EditValue, "", ProfileProperties.OCRProf.NotdoOCRImport)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    ' Reader results are cleared only when the scan returned OK.
                                    oGdPictureImaging.Barcode1DReaderClear()
                                End If
                            End If

                        ElseIf blnadrtemplate Then
                            If idocmerge <> 0 Then
                                ' A split needs the closest template to be one of arrAdrTmplt and
                                ' its confidence to reach ADRPercent; with ADRPercent 80, a
                                ' confidence of 79.5 keeps the page in the current document.
                                Dim iTempId As Integer = oGdPictureImaging.ADRGetCloserTemplateForGdPictureImage(m_imageid)
                                If arrAdrTmplt.Contains(iTempId) Then
                                    If oGdPictureImaging.ADRGetLastConfidence() >= ADRPercent Then
                                        If blncustomname = False Then
                                            strDocName = setdefaultFileName()
                                        Else
                                            strDocName = setFileName()
                                        End If

                                        iDocucnt += 1
                                        idocmerge = 0
                                        dr = dsscan.Tables("Master").NewRow
                                        dr("DocId") = iDocucnt
                                        dr("DocName") = strDocName
                                        dr("OrderId") = iDocucnt
                                        dsscan.Tables("Master").Rows.Add(dr)
                                        Dim strsepfid As String
                                        If (trvBatLocation.FocusedNode("Path") = "DV") Then
                                            strsepfid = strfolderid
                                        Else
                                            strsepfid = trvBatLocation.FocusedNode("Path")
                                        End If

                                        profpropbat.setFiledetailsprofiledata(iDocucnt.ToString, strDocName, strsepfid, section, txtBatDesc.EditValue, "", ProfileProperties.OCRProf.NotdoOCRImport)

                                    End If
                                End If


                            End If
                        End If
                        ' Blank skipping uses its own threshold, spnBlnkPg, separate from the
                        ' dblBlnkPg used for blank separation. It runs after the split decision,
                        ' so a skipped page can still have started a new document.
                        If chkSkpBlnkPg.Checked = False OrElse (chkSkpBlnkPg.Checked = True AndAlso oGdPictureImaging.IsBlank(m_imageid, Convert.ToSingle(spnBlnkPg.Value)) = False) Then

                            ' Each page gets its own folder, numbered ipagecnt + iCurImgcnt under
                            ' strScanFolderName. With 10 pages from earlier sessions, the third
                            ' page here goes to folder 13 as EtmpScan0.tif. ipagecnt is raised
                            ' only after the loop.
                            strSaveFile = strScanFolderName & CStr(ipagecnt + iCurImgcnt) & "\" & strfilename
                            idocmerge += 1
                            Directory.CreateDirectory(strScanFolderName & CStr(ipagecnt + iCurImgcnt))

                            ' icompression records 1 for CCITT4 and 0 for LZW; the JPEG, BMP and
                            ' PNG cases leave it unchanged.
                            Select Case cmbBatFileFormat.SelectedIndex
                                Case 0
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strSaveFile, TiffCompression.TiffCompressionCCITT4)
                                    icompression = 1
                                Case 1
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strSaveFile, TiffCompression.TiffCompressionLZW)

                                    icompression = 0
                                Case 2
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strSaveFile, TiffCompression.TiffCompressionLZW)
                                    icompression = 0

                                Case 3
                                    oGdPictureImaging.SaveAsJPEG(m_imageid, strSaveFile)
                                Case 4
                                    oGdPictureImaging.SaveAsBMP(m_imageid, strSaveFile)
                                Case 5
                                    oGdPictureImaging.SaveAsPNG(m_imageid, strSaveFile)
                            End Select
                            dr = dsscan.Tables("Child").NewRow
                            ' OrderId is one above the highest OrderId in Child, so each new page
                            ' sorts after every existing page whatever its document.
                            Dim dtmax As Object = (From maxid In dsscan.Tables("Child")
                                                Select maxid("OrderId")).Max
                            dtmax += 1
                            ' Columns by position: page id from dvScan.GetMaxPageId, owning
                            ' document, order, saved file path, then thumbnail bytes.
                            dr(0) = dvScan.GetMaxPageId()
                            dr(1) = iDocucnt
                            dr(2) = dtmax
                            dr(3) = strSaveFile

                            Dim im_img As Bitmap
                            ' A picwd by picht thumbnail is stored as PNG bytes; the thumbnail
                            ' image is released here and the full page after this branch.
                            Dim img_id As Integer = oGdPictureImaging.CreateThumbnailHQ(m_imageid, picwd, picht, Color.Transparent)
                            im_img = oGdPictureImaging.GetBitmapFromGdPictureImage(img_id)
                            Dim mm1 As New System.IO.MemoryStream
                            im_img.Save(mm1, ImageFormat.Png)
                            dr(4) = mm1.GetBuffer
                            mm1.Close()
                            mm1.Dispose()
                            im_img.Dispose()
                            dsscan.Tables("Child").Rows.Add(dr)
                            dsscan.Tables("Child").AcceptChanges()
                            ' The tree is expanded so the new page shows under its document.
                            dvScan.ViewExpandAll()
                            OptimizeMemory()
                            oGdPictureImaging.ReleaseGdPictureImage(img_id)
                        ElseIf chkSkpBlnkPg.Checked = True AndAlso oGdPictureImaging.IsBlank(m_imageid, Convert.ToSingle(spnBlnkPg.Value)) = True Then
                            ' A skipped blank page is not saved and adds no row; the tbstBlbkPg
                            ' item is made visible instead.
                            tbstBlbkPg.Visibility = BarItemVisibility.Always
                        End If
                        ' The acquired page is released whether it was saved or skipped.
                        oGdPictureImaging.ReleaseGdPictureImage(m_imageid)

                    Else

                        XtraMessageBox.Show(MainModule.Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnresponse = False
                        Exit Do

                    End If

                    ' In TWAIN numbering, states above 5 mean transfers are still pending, so the
                    ' loop acquires again without asking; at 5 or below the user is asked whether
                    ' to continue.
                    If oGdPictureImaging.TwainGetState <= 5 Then
                        Dim frmDigDlgScan As New frmdialogscan(ireverse, blndonescanning)
                        If frmDigDlgScan.ShowDialog() = Windows.Forms.DialogResult.OK Then

                            ' When several flags are set, the last test wins: done over reverse
                            ' over scan more, and cancelling counts as done. iAction is not reset
                            ' between prompts, so an OK with no flag set keeps its earlier value,
                            ' which is 0 and continues scanning on the first prompt.
                            If frmDigDlgScan.blnscanmore Then
                                iAction = 1
                            End If
                            If frmDigDlgScan.blnreverseside Then
                                iAction = 2
                            End If
                            If frmDigDlgScan.blndonescanning Then
                                iAction = 3
                            End If
                        Else
                            iAction = 3

                        End If
                        frmDigDlgScan.Dispose()

                        If iAction <> 3 Then
                            blnresponse = True
                            If iAction = 2 Then
                                ireverse = 1
                            End If

                            ' Continuing reopens the source and re-sends the same settings as at
                            ' the start. The multi-transfer mode and temporary file name chosen
                            ' before the loop stay as they are. If reopening fails, message A35
                            ' ends the loop.
                            If oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner) = True Then
                                If chkBatUI.Checked = False Then
                                    oGdPictureImaging.TwainSetAutoSize(False)
                                    setBrit_cont_thresh()

                                    setpapersize()

                                    setresolution()

                                    setscanmode()

                                Else
                                    oGdPictureImaging.TwainSetAutoSize(True)
                                End If

                                '-- To display the interface of the device
                                If chkBatUI.Checked = True Then
                                    oGdPictureImaging.TwainSetHideUI(False)
                                Else
                                    oGdPictureImaging.TwainSetHideUI(True)
                                End If
                                If blnfeeder = True Then
                                    oGdPictureImaging.TwainSelectFeeder(True)
                                    oGdPictureImaging.TwainSetAutoFeed(True)
                                    oGdPictureImaging.TwainSetAutoScan(True)

                                Else
                                    oGdPictureImaging.TwainSelectFeeder(False)
                                    oGdPictureImaging.TwainSetAutoFeed(False)
                                    oGdPictureImaging.TwainSetAutoScan(False)

                                End If

                                '------ To set the duplex feeder

                                If chkDplx.Checked = True Then
                                    oGdPictureImaging.TwainEnableDuplex(True)
                                Else
                                    oGdPictureImaging.TwainEnableDuplex(False)

                                End If

                                '-- To set the automatic deskew
                                If chkAutoDeskew.Checked = True Then
                                    oGdPictureImaging.TwainSetAutomaticDeskew(True)
                                Else
                                    oGdPictureImaging.TwainSetAutomaticDeskew(False)
                                End If

                                '-- To set  the state of the indicators of the image source
                                If chkHdIndi.Checked Then
                                    oGdPictureImaging.TwainSetIndicators(False)
                                Else
                                    oGdPictureImaging.TwainSetIndicators(True)
                                End If


                                If cmbBatFileFormat.SelectedIndex = 0 Then
                                    oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwainPT_BW)
                                End If
                            Else

                                XtraMessageBox.Show(MainModule.Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                blnresponse = False

                            End If
                        Else
                            blnresponse = False
                        End If
                    Else
                        blnresponse = True
                    End If
                Loop Until blnresponse = False

                ' ipagecnt grows by every acquired page, skipped ones included, so all folder
                ' numbers used in this session stay reserved.
                ipagecnt += iCurImgcnt
            Else

                XtraMessageBox.Show(MainModule.Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If
            ' Reached only without an exception; an exception skips this reset and
            ' SerialiseDataset, though Finally still closes the source.
            ireverse = 0
            SerialiseDataset()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        Finally
            ' Runs after a failed open, a normal end or an exception alike.
            dvScan.SetAutoHeightAllView()
            oGdPictureImaging.TwainCloseSource()
            oGdPictureImaging.TwainCloseSourceManager(Me.Handle)
        End Try
    End Sub
#End Region

#Region "Deleteblankpage"
    ''' <summary>
    ''' Deletes every page that tests blank against the BarEditItem8 threshold in all selected
    ''' documents. All pages removed in one click share a single pkChangeid, raised on the first
    ''' blank page found. Each removed page gets a dtChanges row, so the deletion is recorded as one
    ''' action.
    ''' </summary>
    Private Sub tbtnDelblnkpg_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnDelblnkpg.ItemClick
        Dim strpgarr As New ArrayList
        Dim arsel As New ArrayList
        Dim arcter As Integer
        Dim _pkCounterChanges As Integer
        Dim gfilerws As EnumerableRowCollection(Of DataRow)
        Dim dr As DataRow
        Dim imgid As Integer
        Dim drchanges As DataRow
        Try
            _pkCounterChanges = pkChangeid
            arsel = dvScan.GetSelectedDocInfo()
            ' With no document selected nothing runs, not even the import-state refresh at the
            ' end.
            If arsel.Count < 1 Then
                Exit Sub
            End If
            gfilerws = dsscan.Tables("Child").AsEnumerable()

            For i As Integer = 0 To arsel.Count - 1

                dr = CType(arsel.Item(i), DataRow)
                ' Column 0 of the selected row is its DocId; every Child row of that document is
                ' loaded and tested.
                Dim idocid As Integer = CInt(dr.Item(0))
                Dim rowPost As IEnumerable(Of Object) = From p In gfilerws _
                                                        Where (CInt(p.Item("Docid")) = idocid) Select p
                For Each row As DataRow In rowPost
                    strfilename = row("FileName")
                    imgid = oGdPictureImaging.CreateGdPictureImageFromFile(strfilename)
                    ' A file that cannot be loaded (id 0) is left in place and not tested.
                    If imgid = 0 Then

                    Else
                        If oGdPictureImaging.IsBlank(imgid, BarEditItem8.EditValue) Then
                            arcter += 1
                            If arcter = 1 Then
                                pkChangeid = pkChangeid + 1
                            End If
                            drchanges = dtChanges.NewRow()
                            drchanges("PKID") = pkChangeid
                            drchanges("ActionId") = ActionId.DeleteBlankPage
                            drchanges("ViewMode") = 0
                            ' The change row stores the action, the page id and its file, and a
                            ' dataset file name built from the current dscounter.
                            drchanges("DSname") = "Scannerxml_" & dscounter & ".xml"
                            drchanges("UndoFlag") = 0
                            drchanges("Current_Pagename") = strfilename
                            drchanges("Pageid") = row("PageId")
                            drchanges("Action Name") = "Delete Blank Page"
                            dtChanges.Rows.Add(drchanges)
                            dtChanges.AcceptChanges()
                            strpgarr.Add(row("PageId"))

                        End If
                        oGdPictureImaging.ReleaseGdPictureImage(imgid)

                    End If
                Next

            Next

            If strpgarr.Count > 0 Then
                ' Pages are gathered first and deleted in one call after the walk, so the Child
                ' rows being enumerated are not changed mid-enumeration.
                dvScan.DeletePages(strpgarr)

                ' The page count never drops below its current value after deletion, so folder
                ' numbers still used by remaining pages are not handed out again.
                ipagecnt = Math.Max(ipagecnt, (From row In dsscan.Tables("Child") Select row).Count)
                If _pkCounterChanges <> pkChangeid Then

                    SerialiseDataset()


                End If


            End If

            ' The import state is refreshed with 0 after every completed run, whether or not any
            ' page was deleted.
            enable_Disable_Import(0)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try

    End Sub
#End Region

#Region "Profile Simple)"
    ''' <summary>
    ''' Handles profile changes from both the simple and the batch profile panels. blnupdating is
    ''' raised while details are pushed back into a panel, so a ProfileChanged raised during that
    ''' push does nothing. It is also reset in the Catch, so a failure cannot leave the handler
    ''' silenced.
    ''' </summary>
    Private Sub PropProfSim_profilechanged(ByVal str As Object) Handles PropProfSim.ProfileChanged, profpropbat.ProfileChanged
        Dim seldoc As New ArrayList
        Try
            ' dslkp is disposed and replaced with an empty DataSet on every change.
            If Not dslkp Is Nothing Then
                dslkp.Dispose()
            End If
            dslkp = New DataSet
            ' A Nothing argument keeps the previous strProfID.
            If Not str Is Nothing Then
                strProfID = str.ToString
            End If


            If Not blnupdating Then

                ' Details are pushed only while blnscanProf is set and a document is selected; the
                ' first selected document supplies the DocId.
                If blnscanProf Then
                    seldoc = dvScan.GetSelectedDocInfo

                    If seldoc.Count > 0 Then
                        Dim dr As DataRow
                        dr = CType(seldoc(0), DataRow)
                        ' rdgScanner index 0 routes to the simple panel with strfolderid as
                        ' location, and a Nothing section or description is sent as an empty
                        ' string. Any other index routes to the batch panel with the tree
                        ' location, where "DV" again means strfolderid.
                        If rdgScanner.SelectedIndex = 0 Then
                            blnupdating = True
                            Dim strsec As String
                            If lkpSimSection.EditValue Is Nothing Then
                                strsec = ""
                            Else
                                strsec = lkpSimSection.EditValue.ToString
                            End If
                            Dim strDesc As String
                            If Not txtSimDesc.EditValue Is Nothing Then
                                strDesc = txtSimDesc.EditValue.ToString
                            Else
                                strDesc = ""
                            End If
                            PropProfSim.setFiledetailsprofiledata(dr("DocId"), txtSimFlNm.Text, strfolderid, strsec, strDesc, "", ProfileProperties.OCRProf.NotdoOCRImport)
                            blnupdating = False
                        Else
                            Dim strBatFlLoc As String
                            If (trvBatLocation.FocusedNode("Path") = "DV") Then
                                strBatFlLoc = strfolderid
                            Else
                                strBatFlLoc = trvBatLocation.FocusedNode("Path")
                            End If
                            blnupdating = True
                            profpropbat.setFiledetailsprofiledata(dr("DocId"), txtBatName.Text, strBatFlLoc, Convert.ToString(lkpBatSection.EditValue), Convert.ToString(txtBatDesc.EditValue), "", ProfileProperties.OCRProf.NotdoOCRImport)
                            blnupdating = False

                        End If
                    End If

                End If
            End If

        Catch ex As Exception
            blnupdating = False
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads a folder's sections into lkpBatSection. A sectionid without a backslash is used
    ''' directly as the folder id with SecType 0. With a backslash, it is taken as a path and the
    ''' first ten characters of its last name become the folder id. If that finds nothing, the
    ''' parent directory name is used with SecType 1. Names shorter than ten characters make
    ''' Substring throw, which is logged in the Catch.
    ''' </summary>
    Private Sub GetSection_Batch(ByVal sectionid As String)
        Dim dssec As DataSet
        Dim docid As String
        Try
            lkpBatSection.Properties.Columns.Clear()
            If sectionid.Contains("\") Then
                docid = System.IO.Path.GetFileName(sectionid).ToString.Substring(0, 10)
                ' Single quotes are doubled so the id fits inside the SQL string literal.
                dssec = objDB.cmdDataset("select s.sectionname,s.sectionid From  Section s where s.folderid='" & docid.Replace("'", "''") & "' and SecType = 0 order by s.orderid")
                If dssec.Tables(0).Rows.Count = 0 Then
                    docid = System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(sectionid)).ToString.Substring(0, 10)
                    dssec = objDB.cmdDataset("select s.sectionname,s.sectionid From  Section s where s.folderid='" & docid.Replace("'", "''") & "' and SecType = 1 order by s.orderid")
                End If
            Else
                dssec = objDB.cmdDataset("select s.sectionname,s.sectionid From  Section s where s.folderid='" & sectionid.Replace("'", "''") & "' and SecType = 0 order by s.orderid")
            End If

            ' With no sections, the lookup is disabled and emptied and its EditValue is left as it
            ' was.
            If dssec.Tables(0).Rows.Count = 0 Then
                lkpBatSection.Enabled = False
                lkpBatSection.Properties.DataSource = Nothing
                Exit Sub
            Else
                lkpBatSection.Enabled = True
            End If
            Dim dr As DataRow
            ' An empty first row lets the user choose no section; it is also the default when
            ' section is Nothing, because row 0 is then this blank row.
            dr = dssec.Tables(0).NewRow()
            dr(0) = ""
            dr(1) = ""
            dssec.Tables(0).Rows.InsertAt(dr, 0)
            dssec.Tables(0).AcceptChanges()
            lkpBatSection.Properties.DataSource = dssec.Tables(0)
            ' The name column is displayed and the id column is the hidden value member, so
            ' EditValue holds a sectionid.
            lkpBatSection.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dssec.Tables(0).Columns(0).ToString()))
            lkpBatSection.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dssec.Tables(0).Columns(1).ToString()))
            lkpBatSection.Properties.DisplayMember = dssec.Tables(0).Columns(0).ToString()
            lkpBatSection.Properties.ValueMember = dssec.Tables(0).Columns(1).ToString()
            lkpBatSection.Properties.Columns(0).Caption = "Section Name"
            lkpBatSection.Properties.Columns(1).Caption = "Section ID"
            lkpBatSection.Properties.Columns(dssec.Tables(0).Columns(1).ToString()).Visible = False
            lkpBatSection.Properties.DropDownRows = 5
            If section Is Nothing Then
                lkpBatSection.EditValue = dssec.Tables(0).Rows(0).Item(1)
            Else
                ' An existing section is selected by its trimmed id.
                lkpBatSection.EditValue = section.Trim

            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub


#End Region

End Class
End Namespace
