' Scans pages through EZTwain and appends them to an existing document file, showing each page in
' a preview box and refreshing the page counters and navigation buttons. The same file also sets
' the scan mode, brightness, contrast, threshold and TIFF compression, handles the multi-page
' options, fills the Container and profile tables before a save, and picks the save target through
' a vault dialog. The target path is shared state: cmdSaveTo_ButtonClick puts the chosen location
' in cmdSaveTo.Text, SetScanDetails_Apnd joins it to the CheckoutPath setting in strfladrs, and
' ApndToFile writes the scanned pages to that path. SetScanDetails_Apnd also sets cmbScanMode,
' which setCompression and setbrithrescontra read later.
Imports System.IO
Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports FirebirdSql.Data.FirebirdClient
Imports System.Threading.Thread
Imports System.Collections
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors

Namespace DranoLia
Partial Public Class frmScanner
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Show Scanner Inteface"

    ''' <summary>
    ''' Loads the target file only to read its pixel type, then sets cmbScanMode to match so
    ''' appended pages use the file's mode: type 0 selects index 0, type 1 selects index 1, and type
    ''' 2 or higher selects index 2. A negative type leaves the combo as it was. Any exception is
    ''' logged and is shown only when Show_Error is set.
    ''' </summary>
    Private Function SetScanDetails_Apnd()
        Try
            strfladrs = getXml("CheckoutPath")
            ' The path is joined by plain concatenation, and no separator is added between the
            ' setting and the text.
            strfladrs = strfladrs + cmdSaveTo.Text
            Dim pic As IntPtr
            pic = EZTwain.DIB_LoadFromFilename(strfladrs)

            Dim intPixel As Integer
            intPixel = EZTwain.DIB_PixelType(pic)
            ' The DIB is freed as soon as its pixel type is read, because only the type is needed
            ' here.
            EZTwain.DIB_Free(pic)
            If intPixel = 0 Then
                cmbScanMode.SelectedIndex = 0
            ElseIf intPixel = 1 Then
                cmbScanMode.SelectedIndex = 1
            ElseIf intPixel >= 2 Then
                cmbScanMode.SelectedIndex = 2
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Scans into strfladrs and appends the pages to it. Returns True when the single-page path
    ''' finishes or when the scan loop reaches End_of_Page. Returns False when the first page-count
    ''' check fails and the checkout is undone, when no source opens, and when an exception is
    ''' caught. The outer Finally runs on every exit.
    ''' </summary>
    Private Function ApndToFile() As Boolean

        introtate = 0

        Try
            Dim FileFormat As Integer
            Dim ip, dlsd As IntPtr
            Dim bm_img As System.Drawing.Image
            Dim blnkpg_img As System.Drawing.Image
            Dim g As Graphics
            Dim g1 As Graphics
            Dim g2 As Graphics

            Dim rec As Rectangle

            Try
                ' Cleared so that Item(0) further down always refers to the file scanned in this
                ' call.
                arrFladrs_img.Clear()

                If blnApndflg = False Then

                    ' A count of -1 means the library could not read the file. In that case
                    ' message A126 is shown, and the method returns early only if the parent is
                    ' checked out, after undoing that checkout. Otherwise scanning continues.
                    ipgcnt = EZTwain.DIB_GetFilePageCount(strfladrs)

                    If ipgcnt = -1 Then
                        XtraMessageBox.Show(Me, Message("A126"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        If IsCheckOut(Path.GetFileName(strFullParentIDPath)) Then
                            UndoCheckout_fromScanner(Path.GetFileName(strFullParentIDPath))
                            Return False
                        End If
                    End If
                End If

                ' ipgcnt counts the pages written in this session. iApnd_pgcnt keeps the file's
                ' count before scanning, so a later comparison can tell whether anything was
                ' appended.
                ipgcnt = 0
                iApnd_pgcnt = EZTwain.DIB_GetFilePageCount(strfladrs)

                EnableDisableItems(1)
                BarbtnStatusbar.Caption = "Scanning ..."
                WaitCursor()
                Application.DoEvents()

                EZTwain.LogFile(7)

                ' The scan loops keep running while EZTwain.State() is above this value, which is
                ' 4 with the driver UI and 5 without it.
                nScanState = IIf(chkScanUI.Checked = True, 4, 5)

                EZTwain.SetHideUI(Not chkScanUI.Checked)

                EZTwain.SetFileAppendFlag(True)

                If chkMultiplePage.Checked Then
                    EZTwain.SetMultiTransfer(True)
                Else
                    EZTwain.SetMultiTransfer(False)
                End If

                ' Selects the first page for loading. Compression is set next from the scan mode
                ' that SetScanDetails_Apnd chose.
                Call EZTwain.DIB_SelectPageToLoad(0)

                setCompression()

                ' With the driver UI hidden, the application applies brightness and scan mode
                ' itself. These settings are applied again after the source opens and before every
                ' acquisition.
                If chkScanUI.Checked = False Then
                    setbrithrescontra() ' set brightness  (scanner)

                    SetScanMode()       ' Set Scan mode
                End If


                ' For a target that is not a PDF, format index 0 forces pixel type 0.
                If strfladrs.ToLower.EndsWith("pdf") = False Then
                    If cmbFileFormat.SelectedIndex = 0 Then EZTwain.SetCurrentPixelType(0)
                End If

                FileFormat = EZTwain.FormatOfFile(strfladrs)

                ' Opens the multipage output. Every exit path that does not throw calls
                ' EndMultipageFile before leaving.
                intptrScan = EZTwain.BeginMultipageFile(strfladrs)

                arrFladrs_img.Add(strfladrs)

                ' If no default source opens, the Else branch shows message A35, closes the
                ' multipage file and re-enables the controls.
                If EZTwain.OpenDefaultSource() Then
                    lblSource.Text = EZTwain.DefaultSourceName.ToString

                    If chkScanUI.Checked = False Then
                        SetScanMode()       ' Set Scan mode
                        SetPageSize()
                    End If


                    ' A loaded feeder turns on feeder selection and auto-feed for multi-page
                    ' batches. Otherwise both are turned off.
                    If EZTwain.IsFeederLoaded Then
                        EZTwain.SelectFeeder(True)   'check paper in feeder
                        EZTwain.SetAutoFeed(True)       'if scanner is ADF and paper is present, set flag to prepare for multipage scanning
                    Else
                        EZTwain.SelectFeeder(False)
                        EZTwain.SetAutoFeed(False)
                    End If

                    If blnChkDeskew Then    'skew
                        EZTwain.SetAutoDeskew(1)
                    Else
                        EZTwain.SetAutoDeskew(0)
                    End If



                    If blnChkDuplex Then
                        EZTwain.EnableDuplex(True)
                    Else
                        EZTwain.EnableDuplex(False)
                    End If

                    EZTwain.EnableSource(Me.Handle)

                    Application.DoEvents()

                    ' The outer loop runs once for each batch the source delivers. The inner loop
                    ' runs once for each acquisition, including the extra ones the user approves
                    ' at the A39 prompt.
                    Do                                                              'start acquiring

                        ' intPageCount only grows when the last acquisition returned an image.
                        ' blnvarFlg becomes True when AcquireNative returns a zero handle, so an
                        ' empty acquisition adds no page.
                        If blnvarFlg = False Then intPageCount += 1


                        Do

                            ' The mode, page size, duplex, brightness, pixel type and deskew
                            ' settings are all applied again before each AcquireNative call.
                            If chkScanUI.Checked = False Then
                                SetScanMode()       ' Set Scan mode
                                SetPageSize()
                            End If

                            If blnChkDuplex Then
                                EZTwain.EnableDuplex(True)
                            Else
                                EZTwain.EnableDuplex(False)
                            End If


                            If chkScanUI.Checked = False Then
                                setbrithrescontra()
                            End If  'end of brig,thresh,contrast

                            If strfladrs.ToLower.EndsWith("pdf") = False Then
                                If cmbFileFormat.SelectedIndex = 0 Then EZTwain.SetCurrentPixelType(0)
                            End If

                            If blnChkDeskew = True Then     ' deskew
                                EZTwain.SetAutoDeskew(1)
                            Else
                                EZTwain.SetAutoDeskew(0)
                            End If

                            ' A zero handle means nothing was acquired. Any other handle is a DIB
                            ' that this code must free.
                            Hdib = EZTwain.AcquireNative(Me.Handle, 0)


                            If Hdib.Equals(IntPtr.Zero) = False Then
                                blnvarFlg = False

                                ' The previous preview image is disposed before it is replaced, so
                                ' its bitmap is released.
                                If Not pbxImagePreview.Image Is Nothing Then pbxImagePreview.Image.Dispose()

                                ' When blank-page skipping is on, a page that DIB_IsBlank reports
                                ' as blank at dblInkCoverage is never written to the file. It is
                                ' only previewed with a marker drawn on it.
                                If blnchkSkipBlnkPg Then


                                    If EZTwain.DIB_IsBlank(Hdib, dblInkCoverage) = False Then   ' check blank page

                                        Err = EZTwain.DibWritePage(Hdib)                        'Save the acquired page to buffer

                                        ' intPageCount counts every image acquired, blank pages
                                        ' included, while ipgcnt counts only the pages written.
                                        ' Skipping one blank page in three gives a caption of 3
                                        ' but an ipgcnt of 2.
                                        BarbtnPageCount.Caption = "Total Page(s) " & intPageCount.ToString


                                        ' The DIB is turned into a bitmap handle for
                                        ' Image.FromHbitmap. Afterwards both the GDI object and
                                        ' the DIB are released.
                                        ip = EZTwain.DIB_ToDibSection(Hdib)
                                        pbximage = Image.FromHbitmap(ip)
                                        pbxImagePreview.Image = setImage(pbximage)
                                        ipgcnt += 1

                                        DeleteObject(ip)
                                        EZTwain.DIB_Free(Hdib)
                                    Else
                                        ' The blank image is kept in blnkpg_img and marked with
                                        ' ImglstScan1 at (50,50), 1100x130. After the scan, a
                                        ' second marker from Imglstscan2 can be drawn on the same
                                        ' image.
                                        blnBlnkPg = True
                                        dlsd = EZTwain.DIB_ToDibSection(Hdib)
                                        bm_img = Image.FromHbitmap(dlsd)
                                        blnkpg_img = bm_img
                                        g = Graphics.FromImage(bm_img)
                                        rec = New Rectangle(50, 50, 1100, 130)
                                        g.DrawImage(ImglstScan1.Images(0), rec)
                                        pbxImagePreview.Image = bm_img
                                        DeleteObject(dlsd)
                                        EZTwain.DIB_Free(Hdib)
                                        g.Dispose()

                                    End If
                                Else
                                    Err = EZTwain.DibWritePage(Hdib)                        'Save the acquired page to buffer

                                    BarbtnPageCount.Caption = "Total Page(s) " & intPageCount.ToString


                                    ip = EZTwain.DIB_ToDibSection(Hdib)

                                    pbximage = Image.FromHbitmap(ip)
                                    pbxImagePreview.Image = setImage(pbximage)
                                    ipgcnt += 1

                                    DeleteObject(ip)
                                    EZTwain.DIB_Free(Hdib)
                                End If
                            Else
                                blnvarFlg = True
                            End If


                            ' In single-page mode, one pass closes the file and the source,
                            ' updates the paging controls and returns True from inside the loop.
                            ' The Finally block still runs after that return.
                            If chkMultiplePage.Checked = False Then

                                EZTwain.EndMultipageFile()

                                ' If the last skipped page was blank, the kept image gets the
                                ' Imglstscan2 marker at 1200x180, and the flag is reset.
                                If blnBlnkPg Then
                                    g1 = Graphics.FromImage(blnkpg_img)
                                    rec = New Rectangle(50, 50, 1200, 180)
                                    g1.DrawImage(Imglstscan2.Images(0), rec)
                                    pbxImagePreview.Image = blnkpg_img
                                    blnBlnkPg = False
                                    g1.Dispose()
                                End If

                                Application.DoEvents()
                                OptimizeMemory()
                                intptrScan = 0
                                EZTwain.CloseSource()

                                ' The file's page count is read again and compared with the count
                                ' before scanning. An unchanged count means nothing was appended,
                                ' so the image bar is disabled.
                                If iApnd_pgcnt = EZTwain.DIB_GetFilePageCount(arrFladrs_img.Item(0)) Then

                                    disableEnablebarImage(0)

                                Else

                                    ' ipgcnt becomes the zero-based index of the last written
                                    ' page. For example, 3 written pages give ipgcnt 2 and
                                    ' itotalPgCnt 2, and the label reads "Page: 3/3".
                                    ipgcnt -= 1
                                    itotalPgCnt = ipgcnt

                                    txtPageNo.Text = "Page: " & ipgcnt + 1 & "/" & itotalPgCnt + 1


                                    disableEnablebarImage(1)

                                    ' The preview stays on the last page, so Next is always
                                    ' disabled. Prev is enabled only when more than one page was
                                    ' written.
                                    If ipgcnt > 0 Then
                                        btnPrevPg.Enabled = True
                                        btnNextPg.Enabled = False
                                    End If

                                    If ipgcnt = 0 Then
                                        btnPrevPg.Enabled = False
                                        btnNextPg.Enabled = False
                                    End If


                                    If lblscan.Visible Then
                                        show_preview(False)
                                        lblscan.Visible = False
                                    End If

                                End If

                                ApndToFile = True
                                Exit Function

                            End If

                            ' While the source still reports a state above nScanState, Exit Do
                            ' leaves the inner loop, and the outer Loop While condition starts
                            ' acquiring again. Once the state falls to nScanState or below, the
                            ' user is asked (A39, with No as the default) whether to scan more.
                            If EZTwain.State() > nScanState Then Exit Do

                            If XtraMessageBox.Show(Me, Message("A39"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then GoTo End_of_Page

                            ' A Yes answer closes the source and repeats the inner loop. The next
                            ' acquisition then starts with the settings applied again.
                            EZTwain.CloseSource()



                            If blnvarFlg = False Then intPageCount += 1

                        Loop

                    Loop While EZTwain.State() > nScanState

' Reached through the GoTo when the user answers No at A39, or when the outer loop condition ends
' the loop.
End_of_Page:


                    EZTwain.EndMultipageFile()


                    If blnBlnkPg Then

                        g2 = Graphics.FromImage(blnkpg_img)
                        rec = New Rectangle(50, 50, 1200, 180)
                        g2.DrawImage(Imglstscan2.Images(0), rec)
                        pbxImagePreview.Image = blnkpg_img
                        blnBlnkPg = False
                        g2.Dispose()
                    End If


                    ' This is the same unchanged-count check and paging setup as in the
                    ' single-page path, run for the multi-page path.
                    If iApnd_pgcnt = EZTwain.DIB_GetFilePageCount(arrFladrs_img.Item(0)) Then   ' if scanned pages is equal to 0 then disable the print,print preview,load preview,select page

                        disableEnablebarImage(0)


                    Else

                        ipgcnt -= 1
                        itotalPgCnt = ipgcnt

                        txtPageNo.Text = "Page: " & ipgcnt + 1 & "/" & itotalPgCnt + 1


                        disableEnablebarImage(1)

                        If ipgcnt > 0 Then
                            btnPrevPg.Enabled = True
                            btnNextPg.Enabled = False
                        End If

                        If ipgcnt = 0 Then
                            btnPrevPg.Enabled = False
                            btnNextPg.Enabled = False
                        End If


                        If lblscan.Visible Then
                            show_preview(False)
                            lblscan.Visible = False
                        End If

                    End If


                    ' intptrScan is reset to 0 so that no scan handle appears to remain after the
                    ' file is closed.
                    Application.DoEvents()
                    OptimizeMemory()
                    intptrScan = 0
                    ApndToFile = True

                Else           ' if there are no sources available then disable the print,print preview,load preview,select page

                    XtraMessageBox.Show(Me, Message("A35"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    EZTwain.EndMultipageFile()

                    Application.DoEvents()
                    OptimizeMemory()
                    EnableDisableItems(0)
                    intptrScan = 0

                End If

            Catch ex As Exception
                ' An access violation is recognised by matching the exception text, and message
                ' A218 is shown for it. Every exception, this one included, is shown in full only
                ' when Show_Error is set.
                If ex.ToString.ToLower.Contains("System.AccessViolationException: Attempted to read or write protected memory. This is often an indication that other memory is corrupt.".ToLower) Then
                    XtraMessageBox.Show(Me, Message("A218"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                If Show_Error Then MsgBox(ex.ToString)

            End Try

        Finally
            ' Runs on every exit, including the early False return and the single-page return. It
            ' restores the controls and the cursor, always enables cmdSave, closes the source and
            ' the source manager, and unloads the source manager.
            EnableDisableItems(0)
            Cursor = Cursors.Default
            If Not pbxImagePreview.Image Is Nothing Then cmdSave.Enabled = True
            cmdSave.Enabled = True

            EZTwain.CloseSource()
            EZTwain.CloseSourceManager(Me.Handle)
            EZTwain.UnloadSourceManager()
            OptimizeMemory()

        End Try

    End Function

#End Region

#Region "Set Brightness Threshold and contrast"


    ''' <summary>
    ''' For scan-mode index 1 or 2, brightness and contrast are set to the stored value times 20, so
    ''' a value of 3 sends 60. For other indexes, the threshold is the value times 5.1 plus 50, so a
    ''' value of 10 sends 101. Each value sent is also kept in intbright, intContr or intThresh.
    ''' </summary>
    Private Sub setbrithrescontra()
        'Brightness Thresh Contrast
        Try
            If cmbScanMode.SelectedIndex = 1 Or cmbScanMode.SelectedIndex = 2 Then
                EZTwain.SetBrightness((intBrightness * 20))
                intbright = intBrightness * 20
                EZTwain.SetContrast((intContrast * 20))
                intContr = intContrast * 20
            Else
                EZTwain.SetThreshold(((intThreshold * 5.1) + 50))
                intThresh = (intThreshold * 5.1) + 50
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Set Compression"

    ''' <summary>
    ''' For format index 1, the compression type follows the scan-mode index, 0, 1 or 2, each at
    ''' level 5. Format index 0 sends type 0 at level 4. Any other format index makes no compression
    ''' call. The scan mode must already be set before this runs.
    ''' </summary>
    Private Sub setCompression()

        Try

            If cmbFileFormat.SelectedIndex = 1 Then ' if file format .tiff

                If cmbScanMode.SelectedIndex = 2 Then '  if scan mode is color

                    EZTwain.SetTiffCompression(2, 5)    ' (set compression type,set compression level)

                ElseIf cmbScanMode.SelectedIndex = 0 Then

                    EZTwain.SetTiffCompression(0, 5)

                ElseIf cmbScanMode.SelectedIndex = 1 Then

                    EZTwain.SetTiffCompression(1, 5)
                End If

            End If

            If cmbFileFormat.SelectedIndex = 0 Then ' if file format .pdf

                EZTwain.SetTiffCompression(0, 4)       'no compression selected

            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

#End Region

#Region "check_CheckedStateChanged"

    ''' <summary>
    ''' Turning multi-page on enables the new-file and blank-page options, but only for a new scan,
    ''' meaning blnApndflg is False and the scan option is not index 1. Turning it off always clears
    ''' and disables these options and the page-count spinner.
    ''' </summary>
    Private Sub chkMultiplePage_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMultiplePage.CheckStateChanged

        Try

            If chkMultiplePage.Checked Then

                If blnApndflg = False And rdgnew_apndScan.SelectedIndex <> 1 Then

                    ' Setting Checked also raises chkMakeNewFile_CheckStateChanged, which sets up
                    ' the spinner.
                    chkMakeNewFile.Checked = True
                    chkMakeNewFile.Enabled = True
                    chkblnkpage.Enabled = True

                    If chkMakeNewFile.Checked Then
                        spnNoOfPages.Enabled = True
                        lblpages.Enabled = True
                    End If

                End If

            Else
                chkMakeNewFile.Checked = False
                chkblnkpage.Enabled = False
                chkMakeNewFile.Enabled = False
                spnNoOfPages.Enabled = False
                lblpages.Enabled = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Turning this on enables the page-count spinner and replaces a value of 0 with 2. Turning it
    ''' off disables the spinner and its label.
    ''' </summary>
    Private Sub chkMakeNewFile_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMakeNewFile.CheckStateChanged

        Try
            If chkMakeNewFile.Checked Then

                spnNoOfPages.Enabled = True

                If spnNoOfPages.Value = 0 Then spnNoOfPages.Value = 2

                lblpages.Enabled = True


            Else

                spnNoOfPages.Enabled = False
                lblpages.Enabled = False

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

#End Region

#Region "Fill files in Container"

    ''' <summary>
    ''' Rebuilds the Container table from the given temp files, or from strFiletosave when no list
    ''' is passed. All paths are under the Melranex folder in the temp directory.
    ''' </summary>
    Private Sub Fill_FilesInfo(Optional ByVal lstFiles As ArrayList = Nothing)

        Dim strDay As String
        Dim strMon As String
        Dim strYear As String
        Dim dtDate As DateTime
        Dim intNewID As Integer
        Try
            ' clear container table
            dsFile.Tables("Container").Rows.Clear()
            ' With a list, each temp file gets its list index as its file id. The name kept is the
            ' last path segment after the final backslash.
            If lstFiles Is Nothing = False Then
                For intLoop = 0 To lstFiles.Count - 1
                    strFName = lstFiles.Item(intLoop)
                    strFPath = Path.GetTempPath & "Melranex" + "\" & lstFiles.Item(intLoop)
                    strFName = strFPath.Substring(strFPath.LastIndexOf("\") + 1)
                    strFsize = FileLen(Path.GetTempPath & "Melranex" + "\" & lstFiles.Item(intLoop))

                    intFileid = intLoop
                    FillContainer(intFileid, strFName, strFPath, strFsize, "\File")
                Next
            Else
                ' Without a list, the name from txtflname is replaced by the last segment of the
                ' strFiletosave path, and the current intFileid is used as the id.
                strFName = txtflname.Text.Trim
                strFPath = Path.GetTempPath & "Melranex" + "\" & strFiletosave
                strFName = strFPath.Substring(strFPath.LastIndexOf("\") + 1)
                strFsize = FileLen(Path.GetTempPath & "Melranex" + "\" & strFiletosave)

                FillContainer(intFileid, strFName, strFPath, strFsize, "\File")
            End If

            intLoop = 0

            ' Each gvProfile row's DEFAULTVALUE is formatted by its DATATYPE and passed to
            ' FillProfile with the row's PROPERTYID. An exception on any row stops all the rows
            ' after it.
            For intLoop = 0 To gvProfile.RowCount - 1

                strColProfileID = gvProfile.GetRowCellValue(intLoop, gvProfile.Columns("PROPERTYID"))

                If gvProfile.GetRowCellValue(intLoop, gvProfile.Columns("DATATYPE")) = "Date" Then

                    If IsDBNull(gvProfile.GetRowCellValue(intLoop, gvProfile.Columns("DEFAULTVALUE"))) Then

                        strPFVal = ""
                    ElseIf gvProfile.GetRowCellValue(intLoop, gvProfile.Columns("DEFAULTVALUE")) = "" Then

                        strPFVal = ""

                    Else

                        ' The stored value is converted to a DateTime and rebuilt as zero-padded
                        ' MM/dd/yyyy, so month 7 and day 3 give "07/03/" followed by the year. A
                        ' value that cannot be converted throws and ends the method.
                        strPFVal = gvProfile.GetRowCellValue(intLoop, gvProfile.Columns("DEFAULTVALUE"))
                        dtDate = New DateTime
                        dtDate = strPFVal
                        strMon = dtDate.Month.ToString
                        strYear = dtDate.Year.ToString
                        strDay = dtDate.Day.ToString
                        If dtDate.Month < 10 Then
                            strMon = "0" & dtDate.Month
                        End If
                        If dtDate.Day < 10 Then
                            strDay = "0" & dtDate.Day
                        End If
                        strPFVal = strMon & "/" & strDay & "/" & strYear
                    End If

                ElseIf gvProfile.GetRowCellValue(intLoop, gvProfile.Columns("DATATYPE")) = "Text" Then

                    If IsDBNull(gvProfile.GetRowCellDisplayText(intLoop, gvProfile.Columns("DEFAULTVALUE"))) Then

                        strPFVal = ""

                    ElseIf gvProfile.GetRowCellDisplayText(intLoop, gvProfile.Columns("DEFAULTVALUE")) = "" Then

                        strPFVal = ""

                    Else

                        ' A text value that is not already stored for this property is inserted
                        ' into PROPERTYVALUE with a new PID from Max_ID and PROPERTYFLAG 1. Single
                        ' quotes are doubled before the SQL is built.
                        strPFVal = gvProfile.GetRowCellDisplayText(intLoop, gvProfile.Columns("DEFAULTVALUE"))

                        If CheckPropertyExists(strPFVal, strColProfileID) Then
                            strPFVal = gvProfile.GetRowCellDisplayText(intLoop, gvProfile.Columns("DEFAULTVALUE"))
                        Else
                            intNewID = Max_ID("PID", "PROPERTYVALUE")
                            strSql = "Insert into PROPERTYVALUE(PID,PROPERTYID,PROPERTYVALUE,PROPERTYFLAG) values('" & intNewID & "','" & Replace(strColProfileID, "'", "''") & "','" & Replace(strPFVal, "'", "''") & "','1')"
                            objDB.cmdExecuteNonQuery(strSql, Nothing, Nothing)
                        End If
                    End If
                Else

                    ' Any other data type passes its display text through unchanged. It is not
                    ' checked and not inserted.
                    strPFVal = gvProfile.GetRowCellDisplayText(intLoop, gvProfile.Columns("DEFAULTVALUE"))
                End If

                FillProfile(strColProfileID, strPFVal)
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the query returns something other than DBNull, Nothing or "-1". When
    ''' nothing is found, or when an exception is caught, the function falls through and returns
    ''' False. The match compares upper-case values with LIKE, so the check ignores case, and % or _
    ''' in the value act as SQL wildcards.
    ''' </summary>
    Private Function CheckPropertyExists(ByVal strPropValue As String, ByVal strPropID As String) As Boolean

        Try
            Dim strVal As String
            strVal = objDB.cmdExecuteScalar("select PROPERTYVALUE from PROPERTYVALUE where PROPERTYID='" & Replace(strPropID, "'", "''") & "' and " & _
                                " Upper(PROPERTYVALUE) like '" & Replace(UCase(Trim(strPropValue)), "'", "''") & "'", False)

            If strVal Is System.DBNull.Value Or strVal Is Nothing Or strVal = "-1" Then

            Else
                Return True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Function

#End Region

#Region "Save As document"
#End Region


    ''' <summary>
    ''' Opens the vault picker. On OK, it checks that the last segment of the first selected ID path
    ''' exists. It then shows the name path without its first segment, so "A\B\C" appears as "B\C",
    ''' stores the full ID path and its last segment in strPTag, and loads the profile grid. If the
    ''' check fails, message A103 is shown.
    ''' </summary>
    Private Sub cmdSaveTo_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles cmdSaveTo.ButtonClick
        Try

            frmOpVault = New OpenVault.frmOpenVault(strUserId, "SCAN", "", False, "*.msg", "DV", False)
            If frmOpVault.ShowDialog = DialogResult.OK Then
                Dim strtemp As String = frmOpVault.arrIDPath(0)
                strtemp = strtemp.Substring(strtemp.LastIndexOf("\") + 1)

                If IsFileFolderExist(strtemp) Then
                    cmdSaveTo.Text = frmOpVault.arrNamePath(0).ToString.Substring(frmOpVault.arrNamePath(0).ToString.IndexOf("\") + 1)
                    strFullParentIDPath = frmOpVault.arrIDPath(0).ToString
                    strPTag = Path.GetFileName(strFullParentIDPath)
                    GetProfile()
                    frmOpVault.Dispose()
                Else
                    XtraMessageBox.Show(Message("A103"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            frmOpVault.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
