' Drives a TWAIN scan through the EZTwain library and writes the acquired pages into multipage
' TIFF or PDF temp files under the Melranex temp folder, updating the preview box, page-count
' caption and Save button as pages arrive. There are three multipage strategies: start a new
' numbered file every spnNoOfPages pages, start a new file whenever a blank separator sheet is
' scanned, or collect everything into one _tmpScan file. Each strategy begins its file, opens the
' default source and applies the form's settings. It then loops on Acquire until the source falls
' back to nScanState and the user declines a rescan, and finally ends the file and closes the
' source. The Finally block always restores the cursor, status caption and buttons, including on
' the early-exit paths.
#Region "Import"
Imports System
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraEditors
Imports System.Drawing.BufferedGraphics
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports Microsoft.Win32
#End Region

Namespace DranoLia
Partial Public Class frmScanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Scanning"
    ''' <summary>
    ''' Scans pages and writes them to temp files under the Melranex temp folder. Single-page mode
    ''' hands off to single_page_scan. For multipage, "make new file" takes precedence over
    ''' "blank-page separator" when both are checked. Otherwise, including when chkMultiplePage is
    ''' unchecked, all pages go to one _tmpScan file.
    ''' </summary>
    Private Function Scanning_Document(ByVal blnIsMultiPage As Boolean)
        ' intBlnkPgCnt counts pages dropped as blank under dblInkCoverage, and intScanPgCnt counts
        ' every non-zero Acquire, separator sheets included. Both start at zero on each call, and
        ' together they decide cmdSave at the end of each multipage branch.
        Dim intBlnkPgCnt, intScanPgCnt As Integer
        ' bitmap2 and blnkimg keep the most recent blank-page preview, so the blank-separator
        ' branch can draw an overlay on it after the scan loop ends.
        Dim bitmap2 As Bitmap
        Dim blnkimg As Image
        intBlnkPgCnt = 0
        Try
            ''Enables or Disables Items Based on User's Right
            EnableDisableItems(1)
            ' The caption is set before the DoEvents below so it repaints before the blocking
            ' TWAIN calls start.
            Me.BarbtnStatusbar.Caption = "Scanning ..."
            ''Change the cursor status
            WaitCursor()
            ' Pumps pending paint messages so the wait cursor and status caption show before the
            ' scanner takes over the thread.
            System.Windows.Forms.Application.DoEvents()
            '' To provide graphical feed back
            Me.cmdScan.Enabled = False
            '' Reset count
            intPageCount = 0
            System.Windows.Forms.Application.DoEvents()
            EZTwain.LogFile(7)                ' any errors are reported in the "EZTwain.log" file
            ' The append flag and compression are set before any BeginMultipageFile call in this
            ' method, so they apply to every temp file the branches below open.
            EZTwain.SetFileAppendFlag(False)
            setCompression()
            ' Emptied on each scan so the list holds only files from this run; in this method only
            ' the single-file multipage branch adds to it.
            arrFladrs_img.Clear()
            introtate = 0
            'CODE FOR SINGLE PAGE SCAN
            If blnIsMultiPage = False Then ' false means single page
                ' Only when the driver's own dialog is hidden are the form's scan mode and page
                ' size pushed to the source; with the dialog shown, the user picks them there.
                If chkScanUI.Checked = False Then
                    SetScanMode()
                    'sets page size
                    SetPageSize()
                End If
                'Single Page Scan
                single_page_scan()
                ' Exit Function still runs the Finally block, so buttons, cursor and scanner are
                ' reset after a single-page scan as well.
                Exit Function
            End If
            'CODE FOR MULTI PAGE SCAN
            If chkMultiplePage.Checked = True And chkMakeNewFile.Checked = True Then
                'Multipage scanning - Make a new file after the set number of pages
                Dim fileCnt As Integer = 0
                ' The counter is kept as five zero-padded digits, so the first file is
                ' _tmpScan00000 and the second is _tmpScan00001.
                Dim strFileCounter As String = "00000"
                Dim PageCount As Integer = 0
                ' nScanState is the EZTwain.State value the source drops back to after a batch: 4
                ' when the driver UI is shown, 5 when it is hidden. The loop below keeps acquiring
                ' while the state is higher.
                nScanState = IIf(chkScanUI.Checked = True, 4, 5)
                ' The driver's dialog is hidden exactly when chkScanUI is unchecked, matching the
                ' branches that apply the form's own settings.
                EZTwain.SetHideUI(Not chkScanUI.Checked)
                EZTwain.SetMultiTransfer(True)
                ' Format index 0 or 1 produces a .tif file and index 2 a .pdf file; any other
                ' index opens no file here.
                If cmbFileFormat.SelectedIndex = 0 Or cmbFileFormat.SelectedIndex = 1 Then
                    strFilename = String.Format("_tmpScan{0}.tif", strFileCounter)
                    intptrScan = EZTwain.BeginMultipageFile(IO.Path.GetTempPath & "Melranex\" & strFilename) ' open the multipage file
                ElseIf cmbFileFormat.SelectedIndex = 2 Then
                    strFilename = String.Format("_tmpScan{0}.pdf", strFileCounter)
                    intptrScan = EZTwain.BeginMultipageFile(IO.Path.GetTempPath & "Melranex\" & strFilename) ' open the multipage file
                End If

                ' open the TWAIN device manager and activate the default source
                If EZTwain.OpenDefaultSource() Then
                    lblSource.Text = EZTwain.DefaultSourceName.ToString()
                    If chkScanUI.Checked = False Then
                        SetScanMode()
                        SetPageSize()
                    End If
                    ' Pixel type 0 is requested for format index 0 both before and after
                    ' setbrithrescontra. As a result, this block's last pixel-type request for
                    ' that format is type 0.
                    If cmbFileFormat.SelectedIndex = 0 Then
                        EZTwain.SetCurrentPixelType(0)
                    End If
                    If chkScanUI.Checked = False Then
                        setbrithrescontra()
                    End If
                    If cmbFileFormat.SelectedIndex = 0 Then
                        EZTwain.SetCurrentPixelType(0)
                    End If

                    ' The feeder is chosen only if paper is loaded at this moment. Otherwise
                    ' auto-feed is turned off and the source's flatbed path is used for the whole
                    ' batch.
                    If EZTwain.IsFeederLoaded Then
                        EZTwain.SelectFeeder(True)
                        EZTwain.SetAutoFeed(True)
                    Else
                        EZTwain.SelectFeeder(False)
                        EZTwain.SetAutoFeed(False)
                    End If
                    If blnChkDuplex = True Then
                        EZTwain.EnableDuplex(True)
                    Else
                        EZTwain.EnableDuplex(False)
                    End If

                    If Me.blnChkDeskew = True Then
                        EZTwain.SetAutoDeskew(1)
                    Else
                        EZTwain.SetAutoDeskew(0)
                    End If
                    ' Enables the source against this form's window handle before the first
                    ' Acquire in the loop.
                    EZTwain.EnableSource(Me.Handle)
                    System.Windows.Forms.Application.DoEvents()

                    ' blnRescan carries the user's Yes answer from one pass to the loop condition,
                    ' so scanning continues even after the source has dropped back to nScanState.
                    Dim blnRescan As Boolean = False
                    Do
                        ' Mode, page size, duplex, levels, pixel type and deskew are applied again
                        ' before every Acquire. This way a pass that follows a CloseSource for a
                        ' rescan uses the same settings as the first.
                        If chkScanUI.Checked = False Then
                            SetScanMode()
                            'sets page size
                            SetPageSize()
                        End If
                        If blnChkDuplex = True Then
                            EZTwain.EnableDuplex(True)
                        Else
                            EZTwain.EnableDuplex(False)
                        End If
                        If chkScanUI.Checked = False Then
                            setbrithrescontra()
                        End If
                        If cmbFileFormat.SelectedIndex = 0 Then
                            EZTwain.SetCurrentPixelType(0)
                        End If
                        If Me.blnChkDeskew = True Then
                            EZTwain.SetAutoDeskew(1)
                        Else
                            EZTwain.SetAutoDeskew(0)
                        End If
                        ' Acquire returns a DIB handle for one page, or zero when nothing was
                        ' transferred. The zero case is handled further down through blnvarFlg.
                        Hdib = EZTwain.Acquire(Me.Handle)
                        ' With the form's settings in use, scan mode index 0 binarizes the page
                        ' with intThresh. Any other mode adjusts brightness and contrast with
                        ' intbright and intContr.
                        If chkScanUI.Checked = False Then
                            If cmbScanMode.SelectedIndex = 0 Then
                                EZTwain.DIB_SimpleThreshold(Hdib, intThresh)
                            Else
                                EZTwain.DIB_AdjustBC(Hdib, intbright, intContr)
                            End If
                        End If
                        If Hdib.Equals(IntPtr.Zero) = False Then
                            lblscan1.Visible = False
                            lblscan.Visible = False
                            intScanPgCnt = intScanPgCnt + 1
                            blnvarFlg = False
                            ' The previous preview image is disposed before a new one is assigned,
                            ' so each page does not leave an undisposed bitmap behind.
                            If Not (Me.pbxImagePreview.Image Is Nothing) Then
                                Me.pbxImagePreview.Image.Dispose()
                            End If
                            ' With skip-blank on, pages under dblInkCoverage are counted and
                            ' previewed with lblscan shown, but they are not written to the file
                            ' and they do not count toward PageCount.
                            If blnchkSkipBlnkPg = True Then
                                If EZTwain.DIB_IsBlank(Hdib, dblInkCoverage) = False Then
                                    ' PageCount counts pages in the current temp file and drives
                                    ' the split below. intPageCount counts pages across the whole
                                    ' scan for the status caption.
                                    Err = EZTwain.DibWritePage(Hdib)
                                    PageCount = PageCount + 1
                                    intPageCount = intPageCount + 1
                                    Me.BarbtnPageCount.Caption = "Total Page(s) " &
                                    intPageCount.ToString

                                    ' FromHbitmap copies the pixels into a managed Bitmap, so the
                                    ' GDI DIB section can be deleted and the EZTwain DIB freed
                                    ' straight after.
                                    Dim hBitmap As IntPtr = EZTwain.DIB_ToDibSection(Hdib)
                                    Me.pbxImagePreview.Image = System.Drawing.Image.FromHbitmap(hBitmap)
                                    DeleteObject(hBitmap)
                                    EZTwain.DIB_Free(Hdib)
                                Else
                                    intBlnkPgCnt += 1
                                    Dim hBitmap As IntPtr = EZTwain.DIB_ToDibSection(Hdib)
                                    Me.pbxImagePreview.Image = System.Drawing.Image.FromHbitmap(hBitmap)
                                    lblscan.Visible = True
                                    blnBlnkPg = True
                                    DeleteObject(hBitmap)
                                    EZTwain.DIB_Free(Hdib)
                                End If
                            Else
                                Err = EZTwain.DibWritePage(Hdib)
                                PageCount = PageCount + 1
                                intPageCount = intPageCount + 1
                                Me.BarbtnPageCount.Caption = "Total Page(s) " &
                                intPageCount.ToString

                                Dim hBitmap As IntPtr = EZTwain.DIB_ToDibSection(Hdib)
                                Me.pbxImagePreview.Image = System.Drawing.Image.FromHbitmap(hBitmap)
                                DeleteObject(hBitmap)
                                EZTwain.DIB_Free(Hdib)
                            End If
                        Else
                            ' blnvarFlg marks a pass where Acquire returned no image.
                            blnvarFlg = True
                        End If

                        ' Once the source is back at or below nScanState, the user is asked with
                        ' message A39, and No is the default button. No leaves the loop. Yes
                        ' closes the source and sets blnRescan, so the loop runs another Acquire.
                        If Not (EZTwain.State > nScanState) Then
                            If XtraMessageBox.Show(Me, Message("A39"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                Exit Do
                            Else
                                EZTwain.CloseSource()
                                blnRescan = True
                            End If
                        Else
                            blnRescan = False
                        End If

                        ' Example with spnNoOfPages at 3: pages 1 to 3 go into _tmpScan00000.tif.
                        ' After the third write PageCount equals 3, so that file is ended,
                        ' PageCount resets to 0 and _tmpScan00001.tif is begun for page 4.
                        If PageCount = spnNoOfPages.Value Then
                            EZTwain.EndMultipageFile() ' end this multipage file
                            PageCount = 0
                            fileCnt = fileCnt + 1
                            ' Example: fileCnt 12 becomes "12" and is padded to "00012".
                            strFileCounter = fileCnt.ToString.PadLeft(5, "0")
                            If cmbFileFormat.SelectedIndex = 0 Or cmbFileFormat.SelectedIndex = 1 Then
                                strFilename = String.Format("_tmpScan{0}.tif", strFileCounter)
                                intptrScan = EZTwain.BeginMultipageFile(IO.Path.GetTempPath & "Melranex\" & strFilename) ' open the multipage file
                            ElseIf cmbFileFormat.SelectedIndex = 2 Then
                                strFilename = String.Format("_tmpScan{0}.pdf", strFileCounter)
                                intptrScan = EZTwain.BeginMultipageFile(IO.Path.GetTempPath & "Melranex\" & strFilename) ' open the multipage file
                            End If
                        End If
                    Loop While blnRescan OrElse EZTwain.State > nScanState
                Else
                    ' no scanner device found
                    XtraMessageBox.Show(Me, Message("A35"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Resets the toolbar before leaving. The Finally block then also clears the
                    ' scanner and restores the cursor and buttons.
                    EnableDisableItems(0)
                    Exit Function
                End If

                ' close this multipage file
                EZTwain.EndMultipageFile()

                ' blnBlnkPg is cleared so the next scan starts without a pending blank-page
                ' marker.
                If blnBlnkPg = True Then
                    Try
                    Catch ex As Exception
                    End Try
                    blnBlnkPg = False
                End If
                ' close the default source
                EZTwain.CloseSource()
                ' intptrScan is zeroed once the file has been ended and the source closed.
                intptrScan = 0
                'Checks whether to enable the save button.
                If blnchkSkipBlnkPg = True Then
                    ' With skip-blank on, Save is changed only when at least one page was dropped
                    ' as blank. Example: 5 scanned with 2 blank enables it, 3 scanned with 3 blank
                    ' disables it, and 4 scanned with 0 blank leaves it as it was.
                    If intBlnkPgCnt > 0 And intScanPgCnt > 0 Then
                        If intBlnkPgCnt <> intScanPgCnt Then
                            Me.cmdSave.Enabled = True
                        Else
                            Me.cmdSave.Enabled = False
                        End If
                    End If
                Else
                    ' Without skip-blank, Save is enabled if any page was acquired and disabled
                    ' otherwise.
                    If intScanPgCnt > 0 Then
                        Me.cmdSave.Enabled = True
                    Else
                        Me.cmdSave.Enabled = False
                    End If
                End If
                ' Any error EZTwain recorded during the batch is reported once, after the file and
                ' source are closed.
                If EZTwain.LastErrorCode <> 0 Then
                    EZTwain.ReportLastError("Unable to Scan.")
                End If
                System.Windows.Forms.Application.DoEvents()
                OptimizeMemory()

            ElseIf chkMultiplePage.Checked = True And chkblnkpage.Checked = True Then
                '-----Multipage scanning - Make a new file on Blank page scan - Starts***********************************
                Dim fileCnt As Integer = 0
                Dim strFileCounter As String = "00000"
                Dim PageCount As Integer = 0
                ' blnNewPg is set when the last acquired page was a separator sheet, and the end
                ' of the pass then starts a new file.
                Dim blnNewPg As Boolean = False
                ' Same setup as the page-count split: the same state threshold, hidden-UI rule,
                ' multi-transfer, first file name and settings sequence.
                nScanState = IIf(chkScanUI.Checked = True, 4, 5)
                EZTwain.SetHideUI(Not chkScanUI.Checked)
                EZTwain.SetMultiTransfer(True)
                If cmbFileFormat.SelectedIndex = 0 Or cmbFileFormat.SelectedIndex = 1 Then
                    strFilename = String.Format("_tmpScan{0}.tif", strFileCounter)
                    intptrScan = EZTwain.BeginMultipageFile(IO.Path.GetTempPath & "Melranex\" & strFilename) ' open the multipage file
                ElseIf cmbFileFormat.SelectedIndex = 2 Then
                    strFilename = String.Format("_tmpScan{0}.pdf", strFileCounter)
                    intptrScan = EZTwain.BeginMultipageFile(IO.Path.GetTempPath & "Melranex\" & strFilename) ' open the multipage file
                End If
                ' open the TWAIN device manager and activate the default source
                If EZTwain.OpenDefaultSource() Then
                    lblSource.Text = EZTwain.DefaultSourceName.ToString()
                    If chkScanUI.Checked = False Then
                        SetScanMode()
                        SetPageSize()
                    End If
                    If cmbFileFormat.SelectedIndex = 0 Then
                        EZTwain.SetCurrentPixelType(0)
                    End If
                    If chkScanUI.Checked = False Then
                        setbrithrescontra()
                    End If
                    If cmbFileFormat.SelectedIndex = 0 Then
                        EZTwain.SetCurrentPixelType(0)
                    End If

                    If EZTwain.IsFeederLoaded Then
                        EZTwain.SelectFeeder(True)
                        EZTwain.SetAutoFeed(True)
                    Else
                        EZTwain.SelectFeeder(False)
                        EZTwain.SetAutoFeed(False)
                    End If
                    If blnChkDuplex = True Then
                        EZTwain.EnableDuplex(True)
                    Else
                        EZTwain.EnableDuplex(False)
                    End If

                    If Me.blnChkDeskew = True Then
                        EZTwain.SetAutoDeskew(1)
                    Else
                        EZTwain.SetAutoDeskew(0)
                    End If
                    EZTwain.EnableSource(Me.Handle)
                    System.Windows.Forms.Application.DoEvents()
                    Dim blnRescan As Boolean = False
                    Do
                        If chkScanUI.Checked = False Then
                            SetScanMode()
                            'sets page size
                            SetPageSize()
                        End If
                        If blnChkDuplex = True Then
                            EZTwain.EnableDuplex(True)
                        Else
                            EZTwain.EnableDuplex(False)
                        End If
                        If chkScanUI.Checked = False Then
                            setbrithrescontra()
                        End If
                        If cmbFileFormat.SelectedIndex = 0 Then
                            EZTwain.SetCurrentPixelType(0)
                        End If
                        If Me.blnChkDeskew = True Then
                            EZTwain.SetAutoDeskew(1)
                        Else
                            EZTwain.SetAutoDeskew(0)
                        End If
                        Hdib = EZTwain.Acquire(Me.Handle)
                        If chkScanUI.Checked = False Then
                            If cmbScanMode.SelectedIndex = 0 Then
                                EZTwain.DIB_SimpleThreshold(Hdib, intThresh)
                            Else
                                EZTwain.DIB_AdjustBC(Hdib, intbright, intContr)
                            End If
                        End If
                        If Hdib.Equals(IntPtr.Zero) = False Then
                            intScanPgCnt = intScanPgCnt + 1
                            lblscan1.Visible = False
                            lblscan.Visible = False
                            blnvarFlg = False
                            If Not (Me.pbxImagePreview.Image Is Nothing) Then
                                Me.pbxImagePreview.Image.Dispose()
                            End If
                            If blnchkSkipBlnkPg = True Then
                                ' Separator sheets are detected with a fixed 0.01 coverage
                                ' threshold, independent of the user's dblInkCoverage. Only a page
                                ' that passes this test is then checked against dblInkCoverage for
                                ' skip-blank.
                                If EZTwain.DIB_IsBlank(Hdib, 0.01) = False Then
                                    blnNewPg = False
                                    ' A page that has some ink but stays under dblInkCoverage is
                                    ' dropped as blank. It is kept in blnkimg for the overlay and
                                    ' does not start a new file.
                                    If EZTwain.DIB_IsBlank(Hdib, dblInkCoverage) = False Then
                                        Err = EZTwain.DibWritePage(Hdib)
                                        PageCount = PageCount + 1
                                        intPageCount = intPageCount + 1
                                        Me.BarbtnPageCount.Caption = "Total Page(s) " &
                                        intPageCount.ToString

                                        Dim hBitmap As IntPtr = EZTwain.DIB_ToDibSection(Hdib)
                                        Me.pbxImagePreview.Image = System.Drawing.Image.FromHbitmap(hBitmap)
                                        DeleteObject(hBitmap)
                                        EZTwain.DIB_Free(Hdib)
                                    Else
                                        intBlnkPgCnt += 1
                                        Dim hBitmap As IntPtr = EZTwain.DIB_ToDibSection(Hdib)
                                        bitmap2 = System.Drawing.Image.FromHbitmap(hBitmap)
                                        blnkimg = bitmap2
                                        Me.pbxImagePreview.Image = bitmap2
                                        lblscan.Visible = True
                                        blnBlnkPg = True
                                        DeleteObject(hBitmap)
                                        EZTwain.DIB_Free(Hdib)
                                    End If
                                Else
                                    ' A separator is not written and is not counted in
                                    ' intBlnkPgCnt. It shows lblscan1 and sets blnNewPg so the
                                    ' current file is closed at the end of this pass.
                                    blnNewPg = True
                                    lblscan1.Visible = True
                                    Dim hBitmap As IntPtr = EZTwain.DIB_ToDibSection(Hdib)
                                    Me.pbxImagePreview.Image = System.Drawing.Image.FromHbitmap(hBitmap)
                                    DeleteObject(hBitmap)
                                    EZTwain.DIB_Free(Hdib)
                                End If
                            Else
                                ' Without skip-blank, separators are still detected with the 0.01
                                ' threshold, and every other page is written.
                                If EZTwain.DIB_IsBlank(Hdib, 0.01) = False Then
                                    blnNewPg = False
                                    Err = EZTwain.DibWritePage(Hdib)
                                    PageCount = PageCount + 1
                                    intPageCount = intPageCount + 1
                                    Me.BarbtnPageCount.Caption = "Total Page(s) " &
                                    intPageCount.ToString
                                    Dim hBitmap As IntPtr = EZTwain.DIB_ToDibSection(Hdib)
                                    Me.pbxImagePreview.Image = System.Drawing.Image.FromHbitmap(hBitmap)
                                    DeleteObject(hBitmap)
                                    EZTwain.DIB_Free(Hdib)
                                Else
                                    blnNewPg = True
                                    lblscan1.Visible = True
                                    Dim hBitmap As IntPtr = EZTwain.DIB_ToDibSection(Hdib)
                                    Me.pbxImagePreview.Image = System.Drawing.Image.FromHbitmap(hBitmap)
                                    DeleteObject(hBitmap)
                                    EZTwain.DIB_Free(Hdib)
                                End If
                            End If
                        Else
                            blnvarFlg = True
                        End If
                        If Not (EZTwain.State > nScanState) Then
                            If XtraMessageBox.Show(Me, Message("A39"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                Exit Do
                            Else
                                EZTwain.CloseSource()
                                blnRescan = True
                            End If
                        Else
                            blnRescan = False
                        End If
                        ' The file counter advances only if the closed file received pages.
                        ' Example: pages A, B, separator, separator, C. The first separator closes
                        ' 00000 with 2 pages and opens 00001. The second finds PageCount 0, so it
                        ' ends and reopens 00001 under the same name, and C goes there.
                        If blnNewPg = True Then
                            EZTwain.EndMultipageFile() ' end this multipage file
                            If PageCount <> 0 Then
                                fileCnt = fileCnt + 1
                            End If
                            PageCount = 0
                            strFileCounter = fileCnt.ToString.PadLeft(5, "0")
                            If cmbFileFormat.SelectedIndex = 0 Or cmbFileFormat.SelectedIndex = 1 Then
                                strFilename = String.Format("_tmpScan{0}.tif", strFileCounter)
                                intptrScan = EZTwain.BeginMultipageFile(IO.Path.GetTempPath & "Melranex\" & strFilename) ' open the multipage file
                            ElseIf cmbFileFormat.SelectedIndex = 2 Then
                                strFilename = String.Format("_tmpScan{0}.pdf", strFileCounter)
                                intptrScan = EZTwain.BeginMultipageFile(IO.Path.GetTempPath & "Melranex\" & strFilename) ' open the multipage file
                            End If
                        End If
                    Loop While blnRescan OrElse EZTwain.State > nScanState
                Else
                    ' no scanner device found
                    XtraMessageBox.Show(Me, Message("A35"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    EnableDisableItems(0)
                    Exit Function
                End If
                ' close this multipage file
                EZTwain.EndMultipageFile()
                ' After the loop, when a blank page was dropped, the first image of Imglstscan2 is
                ' drawn onto the last blank preview in a 1200 by 180 box at 50,50 and shown. Any
                ' drawing error is caught and ignored, so the scan still finishes.
                If blnBlnkPg = True Then
                    Try
                        Dim gr As Graphics = Graphics.FromImage(blnkimg)
                        gr.DrawImage(Me.Imglstscan2.Images(0), New Rectangle(50, 50, 1200, 180))
                        Me.pbxImagePreview.Image = blnkimg
                        gr.Dispose()
                    Catch ex As Exception
                    End Try
                    blnBlnkPg = False
                End If
                ' close the default source
                EZTwain.CloseSource()
                intptrScan = 0

                'Checks whether to enable the save button.
                If blnchkSkipBlnkPg = True Then
                    ' Same Save rule as above, with one difference: separators raise intScanPgCnt
                    ' but not intBlnkPgCnt. Example: 3 separators and 1 dropped blank give 1
                    ' against 4, which enables Save.
                    If intBlnkPgCnt > 0 And intScanPgCnt > 0 Then
                        If intBlnkPgCnt <> intScanPgCnt Then
                            Me.cmdSave.Enabled = True
                        Else
                            Me.cmdSave.Enabled = False
                        End If
                    End If
                Else
                    If intScanPgCnt > 0 Then
                        Me.cmdSave.Enabled = True
                    Else
                        Me.cmdSave.Enabled = False
                    End If
                End If
                If EZTwain.LastErrorCode <> 0 Then
                    EZTwain.ReportLastError("Unable to Scan.")
                End If
                System.Windows.Forms.Application.DoEvents()
                OptimizeMemory()
                '-----Multipage scanning - Make a new file on Blank page scan - Ends****************************************
            Else
                'Normal multipage scanning - Starts****************************************************************
                If chkScanUI.Checked = True Then
                    ' Same threshold rule as the other branches: 4 with the driver UI shown, 5
                    ' without.
                    nScanState = 4
                Else
                    nScanState = 5
                End If
                EZTwain.SetHideUI(Not chkScanUI.Checked)
                EZTwain.SetMultiTransfer(True)
                If cmbFileFormat.SelectedIndex = 0 Or cmbFileFormat.SelectedIndex = 1 Then
                    ' A single fixed file name is used with no counter, so every page of this
                    ' scan, including pages from rescans, goes into one file.
                    intptrScan = EZTwain.BeginMultipageFile(IO.Path.GetTempPath & "Melranex\_tmpScan.tif") ' open the multipage file
                ElseIf cmbFileFormat.SelectedIndex = 2 Then
                    intptrScan = EZTwain.BeginMultipageFile(IO.Path.GetTempPath & "Melranex\_tmpScan.pdf") ' open the multipage file
                End If
                ' open the TWAIN device manager and activate the default source
Label0:
                ' Label0 is where a Yes to the rescan prompt returns, reopening the default source
                ' and reapplying all settings. The multipage file stays open, so new pages are
                ' appended to it.
                If EZTwain.OpenDefaultSource() Then
                    lblSource.Text = EZTwain.DefaultSourceName.ToString()

                    ' Multi-transfer is requested again after the source opens, because a rescan
                    ' comes back here after CloseSource.
                    EZTwain.SetMultiTransfer(True)
                    If chkScanUI.Checked = False Then
                        SetScanMode()
                        SetPageSize()
                    End If
                    If cmbFileFormat.SelectedIndex = 0 Then
                        EZTwain.SetCurrentPixelType(0)
                    End If
                    If chkScanUI.Checked = False Then
                        setbrithrescontra()
                    End If
                    If EZTwain.IsFeederLoaded Then
                        EZTwain.SelectFeeder(True)
                        EZTwain.SetAutoFeed(True)
                    Else
                        EZTwain.SelectFeeder(False)
                        EZTwain.SetAutoFeed(False)
                    End If
                    If blnChkDuplex = True Then
                        EZTwain.EnableDuplex(True)
                    Else
                        EZTwain.EnableDuplex(False)
                    End If
                    If Me.blnChkDeskew = True Then
                        EZTwain.SetAutoDeskew(1)
                    Else
                        EZTwain.SetAutoDeskew(0)
                    End If
                    System.Windows.Forms.Application.DoEvents()
                    Do
                        If chkScanUI.Checked = False Then
                            SetScanMode()
                            'sets page size
                            SetPageSize()
                        End If
                        If cmbFileFormat.SelectedIndex = 0 Then
                            EZTwain.SetCurrentPixelType(0)
                        End If
                        If blnChkDuplex = True Then
                            EZTwain.EnableDuplex(True)
                        Else
                            EZTwain.EnableDuplex(False)
                        End If
                        If chkScanUI.Checked = False Then
                            setbrithrescontra()
                        End If
                        If cmbFileFormat.SelectedIndex = 0 Then
                            EZTwain.SetCurrentPixelType(0)
                        End If
                        If Me.blnChkDeskew = True Then
                            EZTwain.SetAutoDeskew(1)
                        Else
                            EZTwain.SetAutoDeskew(0)
                        End If
                        ' From here on the pass matches the other branches, except that written
                        ' pages are shown through setImage and enable the image toolbar.
                        Hdib = EZTwain.Acquire(Me.Handle)
                        If chkScanUI.Checked = False Then
                            If cmbScanMode.SelectedIndex = 0 Then
                                EZTwain.DIB_SimpleThreshold(Hdib, intThresh)
                            Else
                                EZTwain.DIB_AdjustBC(Hdib, intbright, intContr)
                            End If
                        End If
                        If Hdib.Equals(IntPtr.Zero) = False Then
                            lblscan.Visible = False
                            lblscan1.Visible = False
                            intScanPgCnt = intScanPgCnt + 1
                            blnvarFlg = False
                            If Not (Me.pbxImagePreview.Image Is Nothing) Then
                                Me.pbxImagePreview.Image.Dispose()
                            End If
                            If blnchkSkipBlnkPg = True Then
                                If EZTwain.DIB_IsBlank(Hdib, dblInkCoverage) = False Then
                                    Err = EZTwain.DibWritePage(Hdib)
                                    intPageCount = intPageCount + 1
                                    Me.BarbtnPageCount.Caption = "Total Page(s) " &
                                    intPageCount.ToString

                                    Dim hBitmap As IntPtr = EZTwain.DIB_ToDibSection(Hdib)
                                    ' pbximage keeps the raw page while setImage produces what the
                                    ' preview box shows. disableEnablebarImage(1) turns on the
                                    ' image toolbar once a page has been written.
                                    pbximage = System.Drawing.Image.FromHbitmap(hBitmap)
                                    Me.pbxImagePreview.Image = setImage(pbximage)
                                    DeleteObject(hBitmap)
                                    EZTwain.DIB_Free(Hdib)
                                    disableEnablebarImage(1)
                                Else
                                    ' A blank page is kept in blnkimg and flagged with lblscan. It
                                    ' is not written, so it does not appear in the file's page
                                    ' count used below.
                                    intBlnkPgCnt += 1
                                    blnBlnkPg = True
                                    Dim hBitmap As IntPtr = EZTwain.DIB_ToDibSection(Hdib)
                                    bitmap2 = System.Drawing.Image.FromHbitmap(hBitmap)
                                    blnkimg = bitmap2
                                    Me.pbxImagePreview.Image = bitmap2
                                    lblscan.Visible = True
                                    DeleteObject(hBitmap)
                                    EZTwain.DIB_Free(Hdib)
                                End If
                            Else
                                Err = EZTwain.DibWritePage(Hdib)
                                intPageCount = intPageCount + 1
                                Me.BarbtnPageCount.Caption = "Total Page(s) " &
                                intPageCount.ToString

                                Dim hBitmap As IntPtr = EZTwain.DIB_ToDibSection(Hdib)
                                pbximage = System.Drawing.Image.FromHbitmap(hBitmap)
                                Me.pbxImagePreview.Image = setImage(pbximage)
                                DeleteObject(hBitmap)
                                EZTwain.DIB_Free(Hdib)
                                disableEnablebarImage(1)
                            End If
                        Else
                            blnvarFlg = True
                        End If
                        ' No leaves the loop. Yes closes the source and jumps back to Label0
                        ' instead of using a flag, and intPageCount keeps counting across the
                        ' rescan.
                        If Not (EZTwain.State > nScanState) Then
                            If XtraMessageBox.Show(Me, Message("A39"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                Exit Do
                            Else
                                EZTwain.CloseSource()
                                GoTo Label0
                            End If
                        End If
                    Loop While ((EZTwain.State > nScanState))
                    ' close this multipage file
                    EZTwain.EndMultipageFile()
                    If blnBlnkPg = True Then
                        Try
                        Catch ex As Exception
                        End Try
                        blnBlnkPg = False
                    End If

                    ' After the file is ended, its page count read from disk decides the outcome.
                    ' A file with pages is tagged "notblank" and listed in arrFladrs_img, while an
                    ' empty file, for example one where every page was skipped, is tagged "blank".
                    intptrScan = 0
                    Dim intFilesize As Integer = 0
                    If cmbFileFormat.SelectedIndex = 0 Or cmbFileFormat.SelectedIndex = 1 Then
                        intFilesize = EZTwain.DIB_GetFilePageCount(IO.Path.GetTempPath & "Melranex\_tmpScan.tif")
                        If intFilesize > 0 Then
                            pbxImagePreview.Tag = "notblank"
                            arrFladrs_img.Add(IO.Path.GetTempPath & "Melranex\_tmpScan.tif")
                        Else
                            pbxImagePreview.Tag = "blank"

                        End If
                    ElseIf cmbFileFormat.SelectedIndex = 2 Then
                        intFilesize = EZTwain.DIB_GetFilePageCount(IO.Path.GetTempPath & "Melranex\_tmpScan.pdf")
                        If intFilesize > 0 Then
                            pbxImagePreview.Tag = "notblank"
                            arrFladrs_img.Add(IO.Path.GetTempPath & "Melranex\_tmpScan.pdf")
                        Else
                            pbxImagePreview.Tag = "blank"

                        End If
                    End If

                    ' Navigation starts on the last page of the newest listed file. Example: a
                    ' 3-page file gives ipgcnt 2, shows "Page: 3/3", enables Prev and disables
                    ' Next. A 1-page file shows "Page: 1/1" with both buttons disabled.
                    If pbxImagePreview.Tag = "notblank" Then
                        iflcnt = arrFladrs_img.Count - 1
                        ipgcnt = EZTwain.DIB_GetFilePageCount(arrFladrs_img(iflcnt)) - 1
                        itotalPgCnt = ipgcnt
                        txtPageNo.Text = "Page: " & ipgcnt + 1 & "/" & itotalPgCnt + 1
                        If ipgcnt > 0 Then
                            btnPrevPg.Enabled = True
                            btnNextPg.Enabled = False
                        End If
                        If ipgcnt = 0 Then
                            btnPrevPg.Enabled = False
                            btnNextPg.Enabled = False
                        End If
                        ' The view mode is reset to fit-to-screen, with every other zoom flag
                        ' cleared.
                        blnFitScreen = True
                        blnFitWidth = False
                        blnzoomin = False
                        blnzoomout = False
                        blnactualsize = False
                        ' lblscan is still visible when the last scanned page was a skipped blank.
                        ' show_preview(False) refreshes the preview, and then the label is hidden.
                        If lblscan.Visible = True Then
                            show_preview(False)
                            lblscan.Visible = False

                        End If
                    Else
                        ' With nothing written, the image toolbar is turned off.
                        disableEnablebarImage(0)
                    End If
                Else
                    ' no scanner device found
                    XtraMessageBox.Show(Me, Message("A35"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' In this branch the file was begun before the source was opened, so it is
                    ' ended here before leaving. intptrScan is also zeroed.
                    EZTwain.EndMultipageFile()
                    System.Windows.Forms.Application.DoEvents()
                    OptimizeMemory()
                    EnableDisableItems(0)
                    intptrScan = 0
                    Exit Function
                End If
                'Normal multipage scanning - Ends*****************************************************************
            End If
        Catch Ex As System.Exception
            ' Every exception is logged in full before any message is shown.
            WriteLog(Ex.ToString)
            ' An access violation is recognized by a case-insensitive match on the exception text,
            ' and message A218 is shown for it. Other exceptions are only logged unless Show_Error
            ' is on.
            If (Ex.ToString().ToLower().Contains("System.AccessViolationException: Attempted to read or write protected memory. This is often an indication that other memory is corrupt.".ToLower())) Then
                XtraMessageBox.Show(Me, Message("A218"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If
            ' With Show_Error on, the full exception text is also shown in a plain message box.
            If Show_Error = True Then
                MsgBox(Ex.ToString)
            End If
        Finally
            ' The Finally block runs on every exit path, including the Exit Function calls for
            ' single-page scans and missing devices. Memory, toolbar, scanner state, cursor and
            ' status caption are always restored.
            OptimizeMemory()
            EnableDisableItems(0)
            CloseClearScanner()
            DefaultCursorProf()
            Me.BarbtnStatusbar.Caption = "Ready ..."
            System.Windows.Forms.Application.DoEvents()
            ' cmdScan is re-enabled last, after the scanner has been cleared, so a new scan cannot
            ' start while the previous one is still being torn down.
            Me.cmdScan.Enabled = True
        End Try
    End Function
#End Region

End Class
End Namespace
