' Adds scanned pages to the document view's data set through a TWAIN scanner, updates toolbar and
' profile fields when the viewer's focus changes, and rolls back a pending cut on a key press. The
' rescan handler anchors on the selected page or document, then loops: it acquires an image, saves
' it to disk, adds a row with a thumbnail to the "Child" table, logs a change row and asks the
' user whether to continue. The form-level state it shares includes oGdPictureImaging, dsscan,
' dtChanges, pkChangeid, ireverse and blnresponse. The data set is serialised only after the loop
' ends.
Imports GdPicture
Imports CustomLayoutControl
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports System.Drawing.Imaging
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Runs when a selection exists: with no pages selected it inserts after the last page of the
    ''' first selected document, otherwise after the last selected page. Every scanned page becomes
    ''' a file, a "Child" row and a change-log row.
    ''' </summary>
    Private Sub tbtnInsertRescan_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnInsertRescan.ItemClick
        Dim pageafterneworder As Double
        Dim ibtn As Integer

        Dim lstMVPInfo As New ArrayList
        Dim isdoc As Boolean = False
        Dim drRow As DataRow
        Dim itag As Integer = 0
        Try
            ' A page selection takes priority, and the document selection is used only when the
            ' page count is zero.
            If dvScan.GetSelectedPageCount = 0 Then
                isdoc = True
                lstMVPInfo = dvScan.GetSelectedDocInfo
            Else
                lstMVPInfo = dvScan.GetSelectedPageInfo
                isdoc = False
            End If

            ' Nothing selected means nothing to anchor on, so no scan is started. Finally still
            ' runs, so TwainCloseSource is called even on this path.
            If lstMVPInfo.Count < 1 Then
                Return
            End If

            ' If the default source cannot be opened, the whole scan block is skipped and no data
            ' set is saved.
            If oGdPictureImaging.TwainOpenDefaultSource(Me.Handle) Then
                ' Each run starts the side counter at 1. The dialog below then changes it on every
                ' later pass.
                ireverse = 1
                ' The form's brightness, paper, resolution and mode settings are pushed to the
                ' driver only when its own UI is hidden. When the UI is shown, the user picks them
                ' there.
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

                ' The checkbox is inverted: when it is checked, the driver's progress indicators
                ' are turned off.
                If chkHdIndi.Checked = True Then
                    oGdPictureImaging.TwainSetIndicators(False)
                Else
                    oGdPictureImaging.TwainSetIndicators(True)
                End If

                ' Format index 0 saves CCITT Group 4 TIFF, which holds only bilevel images, so the
                ' scanner is asked for black and white. When appending, this happens only if the
                ' target path ends in tif or tiff.
                If blnApndFlg Then
                    If strsaveto.ToLower.EndsWith("tif") OrElse strsaveto.ToLower.EndsWith("tiff") Then
                        If cmbFileFormat.SelectedIndex = 0 Then
                            oGdPictureImaging.TwainSetPixelType(TwainPixelType.TWPT_BW)
                        End If
                    End If
                Else
                    If cmbFileFormat.SelectedIndex = 0 Then
                        oGdPictureImaging.TwainSetPixelType(TwainPixelType.TWPT_BW)
                    End If
                End If

                ' Incremented once per run, so all change rows logged by this run share one PKID.
                pkChangeid = pkChangeid + 1

                Do
                    ' A return of 0 means no image was acquired. The else branch then shows a
                    ' message and ends the loop.
                    m_imageid = oGdPictureImaging.TwainAcquireToGdPictureImage(Me.Handle)

                    If m_imageid <> 0 Then

                        Dim imgbt As Bitmap
                        Dim imgbtid As Integer
                        Dim mststr As MemoryStream


                        ' Each acquired image passes through ScanPref before it is saved or
                        ' thumbnailed.
                        ScanPref(m_imageid)

                        If isdoc = False Then
                            ' The last entry in the selection is the anchor. It is replaced by
                            ' each new page further down.
                            drRow = lstMVPInfo(lstMVPInfo.Count - 1)
                            Dim dtSub = dsscan.Tables("Child").AsEnumerable
                            Dim docid As Integer = drRow.Item("DocId")
                            Dim orderid1 As Double = drRow.Item("OrderId")

                            ' One above the viewer's current maximum page id. The same number
                            ' names the page's folder, so the fixed file name "Etmpscan0" stays
                            ' unique per page.
                            Dim iPageid As Integer = dvScan.GetMaxPageId + 1

                            ' Starts from the next OrderId after the anchor in the document; only
                            ' the first row of the ascending query is used. With no later page,
                            ' the bound is set so the midpoint falls one past the anchor.
                            pageafterneworder = orderid1 + 2
                            For Each dr In (From r In dtSub Where r.Field(Of Integer)("DocId") = docid AndAlso r.Field(Of Double)("OrderId") > orderid1 Order By r.Field(Of Double)("OrderId") Ascending Select r)
                                pageafterneworder = dr("OrderId")
                                Exit For
                            Next
                            strfilename = "Etmpscan0"
                            System.IO.Directory.CreateDirectory(strScanFolderName & iPageid)
                            strfilename = strScanFolderName & iPageid & "\" & strfilename
                            ' Format index mapping: 0 is CCITT4 TIFF (icompression 1), 1 and 2 are
                            ' LZW TIFF (icompression 0), then 3 JPEG, 4 BMP and 5 PNG. The last
                            ' three leave icompression unchanged.
                            Select Case cmbFileFormat.SelectedIndex

                                Case 0
                                    strfilename = strfilename & ".tif"
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionCCITT4)
                                    icompression = 1

                                Case 1
                                    strfilename = strfilename & ".tif"
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionLZW)
                                    icompression = 0

                                Case 2
                                    strfilename = strfilename & ".tif"
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionLZW)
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
                            Dim drpageAft As DataRow = dsscan.Tables("Child").NewRow
                            drpageAft("PageId") = iPageid
                            drpageAft("DocId") = docid
                            ' Midpoint between the anchor and the current upper bound. With an
                            ' anchor of 2 and a next order of 5, this page gets 3.5.
                            drpageAft("OrderId") = (orderid1 + pageafterneworder) / 2
                            drpageAft("FileName") = strfilename
                            ' A high-quality thumbnail of size picwd by picht is converted to a
                            ' Bitmap. It is stored as PNG bytes in the row's "img" column, so the
                            ' viewer needs no file read to draw it.
                            imgbtid = oGdPictureImaging.CreateThumbnailHQ(m_imageid, picwd, picht, Color.Transparent)
                            imgbt = oGdPictureImaging.GetBitmapFromGdPictureImage(imgbtid)
                            mststr = New System.IO.MemoryStream
                            imgbt.Save(mststr, System.Drawing.Imaging.ImageFormat.Png)
                            drpageAft("img") = mststr.GetBuffer
                            mststr.Close()
                            mststr.Dispose()
                            imgbt.Dispose()
                            ' The full scan is released once its file and thumbnail exist. The
                            ' thumbnail image itself is released after the row is added.
                            oGdPictureImaging.ReleaseGdPictureImage(m_imageid)
                            dsscan.Tables("Child").Rows.Add(drpageAft)
                            ' The anchor moves to the page just added, so the next page goes
                            ' right after it. Following the example above, the next page gets
                            ' 4.25.
                            lstMVPInfo(lstMVPInfo.Count - 1) = drpageAft
                            itag = itag + 1
                            dvScan.ViewExpandAll()
                            oGdPictureImaging.ReleaseGdPictureImage(imgbtid)
                            ' Logs one change row per inserted page, carrying the page id, file
                            ' path and the data set file name built from dscounter.
                            drRow = dtChanges.NewRow
                            drRow("PKID") = pkChangeid
                            drRow("ActionId") = ActionId.RescanInsertPages
                            drRow("ViewMode") = 0
                            drRow("DSname") = "Scannerxml_" & dscounter & ".xml"
                            drRow("UndoFlag") = 0
                            drRow("Current_Pagename") = strfilename
                            drRow("Pageid") = iPageid
                            drRow("Action Name") = "Rescan and Insert Pages"
                            dtChanges.Rows.Add(drRow)

                        Else
                            ' Only the first selected document is used. Its id is read from column
                            ' 0 of that row, not by column name.
                            drRow = lstMVPInfo(0)
                            Dim dtSub = dsscan.Tables("Child").AsEnumerable
                            Dim docid As Integer = drRow.Item(0)
                            ' The page id is taken from the viewer's maximum again on every pass.
                            ' The previous pass's row has already been added, so ids keep rising.
                            Dim iPageid As Integer = dvScan.GetMaxPageId + 1
                            ' One past the current last page. Since the new row is added before
                            ' the next pass, each later page lands after the previous one. A
                            ' document with no pages gets its first page at order 1.
                            pageafterneworder = dtSub.Where(Function(r) (r.Field(Of Integer)("DocId")) = docid).Select(Function(r) r.Field(Of Double)("OrderId")).DefaultIfEmpty(0).Max + 1
                            strfilename = "Etmpscan0"
                            System.IO.Directory.CreateDirectory(strScanFolderName & iPageid)
                            strfilename = strScanFolderName & iPageid & "\" & strfilename
                            Select Case cmbFileFormat.SelectedIndex

                                Case 0
                                    strfilename = strfilename & ".tif"
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionCCITT4)
                                    icompression = 1

                                Case 1
                                    strfilename = strfilename & ".tif"
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionLZW)
                                    icompression = 0

                                Case 2
                                    strfilename = strfilename & ".tif"
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionLZW)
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
                            Dim drpage As DataRow = dsscan.Tables("Child").NewRow
                            drpage("PageId") = iPageid
                            drpage("DocId") = docid
                            drpage("OrderId") = pageafterneworder
                            drpage("FileName") = strfilename
                            imgbtid = oGdPictureImaging.CreateThumbnailHQ(m_imageid, picwd, picht, Color.Transparent)
                            imgbt = oGdPictureImaging.GetBitmapFromGdPictureImage(imgbtid)
                            mststr = New System.IO.MemoryStream
                            imgbt.Save(mststr, System.Drawing.Imaging.ImageFormat.Png)
                            drpage("img") = mststr.GetBuffer
                            mststr.Close()
                            mststr.Dispose()
                            imgbt.Dispose()
                            oGdPictureImaging.ReleaseGdPictureImage(m_imageid)
                            dsscan.Tables("Child").Rows.Add(drpage)
                            itag = itag + 1
                            dvScan.ViewExpandAll()
                            oGdPictureImaging.ReleaseGdPictureImage(imgbtid)
                            itag = itag + 1
                            drRow = dtChanges.NewRow
                            drRow("PKID") = pkChangeid
                            drRow("ActionId") = ActionId.RescanInsertPages
                            drRow("ViewMode") = 0
                            drRow("DSname") = "Scannerxml_" & dscounter & ".xml"
                            drRow("UndoFlag") = 0
                            drRow("Current_Pagename") = strfilename
                            drRow("Pageid") = iPageid
                            drRow("Action Name") = "Rescan and Insert Pages"
                            dtChanges.Rows.Add(drRow)

                        End If

                        ' The prompt appears only when the source reports TWAIN state 5 or lower.
                        ' Above that, transfers are still pending, the dialog is skipped, and
                        ' blnresponse keeps its value from the earlier pass.
                        If oGdPictureImaging.TwainGetState <= 5 Then
                            Dim objdialogscan As frmdialogscan
                            objdialogscan = New frmdialogscan(ireverse, blndonescanning)

                            ' The flags are checked in order, so a later one overrides an earlier
                            ' one: done beats reverse side, and reverse side beats scan more.
                            ' Cancelling the dialog counts as done.
                            If objdialogscan.ShowDialog = Windows.Forms.DialogResult.OK Then
                                If objdialogscan.blnscanmore = True Then
                                    ibtn = 1
                                End If
                                If objdialogscan.blnreverseside = True Then
                                    ibtn = 2
                                End If
                                If objdialogscan.blndonescanning = True Then
                                    ibtn = 3
                                End If
                            Else
                                ibtn = 3
                            End If
                            objdialogscan.Dispose()
                            If ibtn <> 3 Then
                                blnresponse = True

                                ' Reverse side resets the counter to 1. Otherwise it steps from 1
                                ' or less to 2, and from above 1 to 0. Starting at 1 with repeated
                                ' "scan more", it goes 2, 0, 2, 0.
                                If ibtn = 2 Then
                                    ireverse = 1
                                ElseIf ireverse <= 1 Then
                                    ireverse = 2
                                Else : ireverse = 0
                                End If

                                ' The source is reopened for each further pass. These passes
                                ' follow chkBatUI, unlike the first pass, which used chkScanUI.
                                ' Driver auto-size is on only when its UI is shown.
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

                                    ' Multi-transfer is enabled for further passes, and feeder
                                    ' auto-feed and auto-scan are switched on only when a feeder
                                    ' exists and is loaded. Together these let several sheets
                                    ' transfer without the dialog in between.
                                    oGdPictureImaging.TwainSetMultiTransfer(True)

                                    If oGdPictureImaging.TwainHasFeeder Then
                                        If oGdPictureImaging.TwainIsFeederLoaded Then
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
                                    ' If the source cannot be reopened, the loop ends. Pages
                                    ' already scanned stay in the table and are serialised below.
                                    XtraMessageBox.Show(MainModule.Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    blnresponse = False
                                End If
                            Else
                                blnresponse = False
                            End If
                        End If
                    Else
                        XtraMessageBox.Show(MainModule.Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnresponse = False
                    End If
                Loop While blnresponse
                ' The page count only grows here: it becomes the larger of its old value and the
                ' number of rows in the whole "Child" table, across all documents.
                ipagecnt = Math.Max(ipagecnt, dsscan.Tables("Child").AsEnumerable.Select(Function(r) r.Item("OrderId")).Count)
                ' Serialising happens once, after the loop, so pages added in this run are saved
                ' together.
                SerialiseDataset()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Runs on success, on failure and on the early return, so the view heights are reset
            ' and the TWAIN source is always closed.
            dvScan.SetAutoHeightAllView()
            oGdPictureImaging.TwainCloseSource()
        End Try
    End Sub


    ''' <summary>
    ''' Keeps the toolbar, the profile fields and the apply button in step with whatever the viewer
    ''' now has focused.
    ''' </summary>
    Private Sub dvScan_FocusChanged(ByVal e As CustomLayoutControl.DVViewer.FocusArg) Handles dvScan.FocusChanged
        Dim arlSelectedDoc As New ArrayList
        Try
            ' Paste state follows the viewer's report only while the dock panel is visible. When
            ' the panel is hidden, the buttons and blnPasteEnable keep their last values.
            If DockPanel1.Visibility = DockVisibility.Visible Then
                Me.tbtnPaste.Enabled = e.PasteState
                blnPasteEnable = e.PasteState
                Me.poptbtnPaste.Enabled = e.PasteState
                ' The page view button is enabled only when focus is on a document or a bulk zone,
                ' not on a page.
                If e.FocusOn = CustomLayoutControl.DVViewer.SelectionOn.Document OrElse _
                e.FocusOn = CustomLayoutControl.DVViewer.SelectionOn.BulkZone Then
                    tbtnPageView.Enabled = True
                Else
                    tbtnPageView.Enabled = False
                End If
            End If
            ' In profile mode, the profile of the first selected document fills the batch fields
            ' when rdgScanner is at index 1, and the simple fields otherwise.
            If blnscanProf = True Then
                arlSelectedDoc = dvScan.GetSelectedDocInfo
                If arlSelectedDoc.Count <> 0 Then
                    Dim docinfo As DataRow = arlSelectedDoc(0)
                    ' blnupdating is true only while these fields are being filled
                    ' programmatically. It drops back to false after both branches.
                    blnupdating = True
                    If Me.rdgScanner.SelectedIndex = 1 Then
                        profpropbat.getFileDetailsprofiledata(docinfo.Item("DocId"))
                        Me.txtBatDesc.Text = profpropbat.Desc
                        Me.txtBatName.Text = profpropbat.FileName
                        ' The tree node and the section list for the folder are set before the
                        ' section value is assigned, so the value is applied to the list for that
                        ' folder.
                        setTreeFocusNode(profpropbat.FolderPath)
                        GetSection_Batch(profpropbat.FolderPath)
                        Me.lkpBatSection.EditValue = profpropbat.Sectionid
                    Else
                        PropProfSim.getFileDetailsprofiledata(docinfo.Item("DocId"))
                        Me.txtSimDesc.Text = PropProfSim.Desc
                        Me.txtSimFlNm.Text = PropProfSim.FileName
                        Me.lkpSimSection.EditValue = PropProfSim.Sectionid
                    End If


                    blnupdating = False
                End If

            End If
            ' The button text reflects whether more than one document is selected, and it is
            ' updated even when profile mode is off.
            If dvScan.GetSelectedDocInfo.Count > 1 Then
                btnApplyToAll.Text = "Apply to Selected Files"
            Else
                btnApplyToAll.Text = "Apply to All Files"
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Any key handled here undoes a pending cut in the viewer. Errors are logged, and shown only
    ''' when show_error is set.
    ''' </summary>
    Private Sub GDPIc_scanner_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        Try
            dvScan.RollbackCutOperation()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
