' Sets up the document-scanning form and checks its input. On load it registers logging handlers
' for unhandled exceptions and fills the mode, paper-size, quality and file-format combo boxes. It
' then restores each saved scanner setting read through getXml into controls and shared fields.
' The append flag blnApndflg picks the path: appending targets an existing checked-out file whose
' extension limits the formats offered, while a new scan loads the profile and save folder. Helper
' methods turn combo-box indexes into EZTwain pixel-type, resolution and paper-size calls, open
' the default TWAIN source, validate the file name and required profile fields, and add the
' extension that matches the chosen format.
Imports DevExpress.XtraEditors
Imports System.IO
Imports System.Threading

Namespace DranoLia
Partial Public Class frmScanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "FormLoad Events"

    ''' <summary>
    ''' Order matters here: AddComboItems must fill the lists before the saved text values are
    ''' assigned as SelectedItem. Enable_OCR runs before the saved file format is restored, so it
    ''' sees the index the newly filled list has at that moment.
    ''' </summary>
    Private Sub frmScanner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MainModule.OptimizeMemory()
        Me.Text = strDVTitle.Trim & " - Document Scanning"
        Try

            ' Both handlers only write the exception text to the log. They cover exceptions from
            ' any thread of the domain held in currDomin and exceptions raised on the UI thread.
            AddHandler currDomin.UnhandledException, New UnhandledExceptionEventHandler(AddressOf MYExceptionHandler)
            AddHandler Application.ThreadException, New ThreadExceptionEventHandler(AddressOf UHThreadEX)

            blnload = True
            LoadApplicationIcon(Me)
            Application.DoEvents()
            ' The EZTwain library is configured before any scanner call: title, key, log folder
            ' under the startup path, and suppressed error dialogs, so failures surface only
            ' through return values.
            EZTwain.SetAppTitle("Docsvault") : EZTwain.SetApplicationKey(-302334583)
            EZTwain.SetLogFolder(Application.StartupPath)
            EZTwain.SuppressErrorMessages(True)

            disableEnablebarImage(0)

            AddComboItems()
            SetScanParams()

            Application.DoEvents()

            strApndFileId = Nothing
            Enable_OCR()

            ' Restoring by SelectedItem works only when the stored string exactly equals an item
            ' text added in AddComboItems, including the padding spaces in the quality labels.
            strMode = getXml("scanmode") : cmbScanMode.SelectedItem = strMode

            strQuality = getXml("scanquality") : cmbQuality.SelectedItem = strQuality
            strPaperSize = getXml("scanpapersize") : cmbPaperSize.SelectedItem = strPaperSize

            strFileFormat = getXml("scanfileformat") : cmbFileFormat.SelectedItem = strFileFormat

            ' Any value other than "false", in any letter case, checks the box, so an unexpected
            ' stored value counts as on. The same rule applies to the multipage, blank-page and
            ' skip/deskew/duplex flags below.
            Dim chkWIA As String = getXml("WIA") 'WIA = Windows Image Acquisition flag
            If chkWIA.ToLower = "false" Then
                chkScanUI.Checked = False
            Else
                chkScanUI.Checked = True
            End If
            Dim chkMulPg As String = getXml("multipagefile") : If chkMulPg.ToLower = "false" Then chkMultiplePage.Checked = False Else chkMultiplePage.Checked = True

            Dim NewFl_Nofpgs As String
            ' When makenewfile is off, the page count is forced to 0. Otherwise noofpages goes
            ' through CInt, so non-numeric text throws, and the catch skips every remaining load
            ' step.
            NewFl_Nofpgs = getXml("makenewfile")
            If NewFl_Nofpgs.ToLower = "false" Then
                chkMakeNewFile.Checked = False
                spnNoOfPages.Value = 0
            Else
                chkMakeNewFile.Checked = True
                spnNoOfPages.Value = CInt(getXml("noofpages"))
            End If

            If getXml("blnkpgnewfile").ToLower <> "false" Then
                chkblnkpage.Checked = True
            Else
                chkblnkpage.Checked = False
            End If

            intBrightness = getXml("scanbright") : intThreshold = getXml("scanthreashold")
            intContrast = getXml("scancontrast")

            ' These three flags are kept in fields instead of controls, so later scan code reads
            ' them directly.
            Dim chkskipblnk As String = getXml("skipblankpages") : If chkskipblnk.ToLower = "false" Then blnchkSkipBlnkPg = False Else blnchkSkipBlnkPg = True
            Dim chkcrookedpages As String = getXml("correctcrookedpages") : If chkcrookedpages.ToLower = "false" Then blnChkDeskew = False Else blnChkDeskew = True
            Dim chkduplexscan As String = getXml("duplexscan") : If chkduplexscan.ToLower = "false" Then blnChkDuplex = False Else blnChkDuplex = True

            ' The ink coverage value is set to this fixed number on every load and is not read
            ' from the saved settings.
            dblInkCoverage = 0.02

            ' GetTempPath ends with a directory separator, so appending the folder name directly
            ' yields a subfolder of the temp directory.
            If Not Directory.Exists(Path.GetTempPath & "Docsvault") Then Directory.CreateDirectory(Path.GetTempPath & "Docsvault")

            ' In append mode the full target path is the checkout folder plus strSaveto. The file
            ' name box shows the text after the last backslash and Save To shows the directory.
            ' For example, strSaveto "Reports\q1.pdf" gives "q1.pdf" and "Reports".
            If blnApndflg = True Then
                rdgnew_apndScan.SelectedIndex = 1
                strfladrs = getXml("CheckoutPath")

                strfladrs = strfladrs & "\" & strSaveto
                strApndFileId = strPTag

                cmdflname.Text = strSaveto.Substring(strSaveto.LastIndexOf("\") + 1)
                cmdSaveTo.Text = Path.GetDirectoryName(strSaveto)
            Else
                rdgnew_apndScan.SelectedIndex = 0

                ' For a new scan the profile grid is loaded, and Save To shows strSaveto as it is.
                GetProfile()
                cmdSaveTo.Text = strSaveto
            End If

            ' These extension comparisons are case-sensitive, so "q1.PDF" matches neither branch
            ' and leaves the combo as AddComboItems built it. In the PDF case index 0 is the only
            ' item in the append list, so the format is locked. For TIFF, index 1 is the LZW entry
            ' and the user may still switch.
            If blnApndflg = True Then
                If Path.GetExtension(strSaveto) = ".pdf" Then
                    cmbFileFormat.SelectedIndex = 0
                    cmbFileFormat.Properties.ReadOnly = True
                    cmbFileFormat.Enabled = False
                ElseIf Path.GetExtension(strSaveto) = ".tif" Or Path.GetExtension(strSaveto) = ".tiff" Then
                    cmbFileFormat.SelectedIndex = 1
                    cmbFileFormat.Properties.ReadOnly = False
                    cmbFileFormat.Enabled = True
                End If
            End If
            ' Save starts disabled and the Save To box cannot be typed into.
            cmdSave.Enabled = False
            cmdSaveTo.Properties.ReadOnly = True
            Application.DoEvents()
        Catch ex As Exception
            ' A failure anywhere above skips all later initialisation steps. It is logged, and
            ' shown only when Show_Error is set.
            WriteLog(ex.ToString)
            If MainModule.Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub MYExceptionHandler(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        WriteLog(e.ExceptionObject.ToString)
    End Sub

    ''' <summary>
    ''' Attaching a handler to Application.ThreadException replaces the default WinForms error
    ''' dialog, so the UI thread keeps running after the exception is logged.
    ''' </summary>
    Private Sub UHThreadEX(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        WriteLog(e.Exception.ToString)
    End Sub

    ''' <summary>
    ''' The OCR setting comes from the setting table. "0" disables the OCR group and sets
    ''' blnOCR_Trl_Comp. Any other value enables the group. The saved OCR flag is restored only when
    ''' the format index is 2 or less, which in the full list means the two TIFF entries and PDF.
    ''' Any database error also disables the group.
    ''' </summary>
    Private Sub Enable_OCR() 'Enables or disables the OCR options
        Dim strEnable As String
        Try


            strEnable = objDB.cmdExecuteScalar("select OCREnable from setting", False)
            If strEnable = "0" Then
                blnOCR_Trl_Comp = True
                grpOCR.Enabled = False

            Else
                blnOCR_Trl_Comp = False

                grpOCR.Enabled = True
                If cmbFileFormat.SelectedIndex <= 2 Then
                    ' The stored string is converted implicitly to Boolean. "true" and "false"
                    ' convert, but other text throws and lands in the catch, which disables OCR.
                    chkOCR.Checked = getXml("ocrflag")
                End If
            End If
        Catch ex As Exception
            grpOCR.Enabled = False
            WriteLog(ex.ToString)
            If MainModule.Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the format list from the file name's extension, compared in lower case. A name with
    ''' no dot makes LastIndexOf return -1, Substring throws, and the error is logged. Extensions
    ''' other than TIFF or PDF leave the list unchanged.
    ''' </summary>
    Private Sub SetcmbFileFormatText(ByVal strflname As String)
        Try
            If strflname.Substring(strflname.LastIndexOf(".")).ToLower = ".tif" Or strflname.Substring(strflname.LastIndexOf(".")).ToLower = ".tiff" Then
                cmbFileFormat.Properties.Items.Clear()
                cmbFileFormat.Properties.Items.Add("TIFF - Black & White (*.tif)")
                cmbFileFormat.Properties.Items.Add("TIFF- LZW (*.tif)")
                ' For TIFF, the Black & White entry is chosen when the scan mode is Black & White
                ' (index 0); any other mode gets LZW.
                If cmbScanMode.SelectedIndex = 0 Then
                    cmbFileFormat.SelectedIndex = 0
                Else
                    cmbFileFormat.SelectedIndex = 1
                End If


            ElseIf strflname.Substring(strflname.LastIndexOf(".")).ToLower = ".pdf" Then
                'For pdf 
                cmbFileFormat.Properties.Items.Clear()
                cmbFileFormat.Properties.Items.Add("TIFF - Black & White (*.tif)")
                cmbFileFormat.Properties.Items.Add("TIFF- LZW (*.tif)")
                cmbFileFormat.Properties.Items.Add("PDF File (*.pdf)")
                cmbFileFormat.Properties.Items.Add("JPEG (*.jpg)")
                cmbFileFormat.Properties.Items.Add("Windows Bitmap File (*.bmp)")
                cmbFileFormat.Properties.Items.Add("Portable Network Graphics (*.png)")
                ' For PDF the full six-item list is rebuilt so that PDF sits at index 2, matching
                ' the index SetFileExtension uses, and the combo is then disabled.
                cmbFileFormat.SelectedIndex = 2
                cmbFileFormat.Enabled = False
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If MainModule.Show_Error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The order in which items are added defines the indexes that SetScanMode, SetPageSize,
    ''' SetFileExtension and Enable_OCR switch on. Inserting or reordering an item shifts all of
    ''' those mappings.
    ''' </summary>
    Private Sub AddComboItems() 'Adds items to the scanning comboboxes.
        Try
            cmbScanMode.Properties.Items.Add("Black & White")     'Doc+ Scanning bug ID - DS0008
            cmbScanMode.Properties.Items.Add("Gray Scale")
            cmbScanMode.Properties.Items.Add("Color")

            ' Paper sizes at indexes 0 to 9 are later sent to EZTwain as 1 to 10 by SetPageSize.
            cmbPaperSize.Properties.Items.Add("Paper A4 Letter") ' = 1
            cmbPaperSize.Properties.Items.Add("Paper B5 Letter") ' = 2
            cmbPaperSize.Properties.Items.Add("Paper US Letter") ' = 3
            cmbPaperSize.Properties.Items.Add("Paper US Legal") ' = 4
            cmbPaperSize.Properties.Items.Add("Paper A5")
            cmbPaperSize.Properties.Items.Add("Paper B4")
            cmbPaperSize.Properties.Items.Add("Paper B6")
            cmbPaperSize.Properties.Items.Add("Paper US Ledger")
            cmbPaperSize.Properties.Items.Add("Paper US Executive")
            cmbPaperSize.Properties.Items.Add("Paper A3")

            cmbQuality.Properties.Items.Add("Fast                        100 DPI")  '= 100DPI
            cmbQuality.Properties.Items.Add("Normal                    150 DPI") '= 150DPI
            cmbQuality.Properties.Items.Add("Good                       200 DPI")  '= 200DPI 
            cmbQuality.Properties.Items.Add("Better                     300 DPI") '= 300DPI 
            cmbQuality.Properties.Items.Add("Best                        600 DPI") ' = 600DPI 

            ' In append mode only formats compatible with the existing file are offered, chosen by
            ' a case-sensitive EndsWith on strSaveto. Any other extension leaves the format list
            ' empty.
            If blnApndflg = True Then
                If strSaveto.EndsWith(".tiff") Or strSaveto.EndsWith(".tif") Then
                    cmbFileFormat.Properties.Items.Add("TIFF - Black & White (*.tif)")
                    cmbFileFormat.Properties.Items.Add("TIFF- LZW (*.tif)")
                ElseIf strSaveto.EndsWith(".pdf") Then
                    cmbFileFormat.Properties.Items.Add("PDF File (*.pdf)")
                End If
            Else
                cmbFileFormat.Properties.Items.Add("TIFF - Black & White (*.tif)")
                cmbFileFormat.Properties.Items.Add("TIFF- LZW (*.tif)")
                cmbFileFormat.Properties.Items.Add("PDF File (*.pdf)")
                cmbFileFormat.Properties.Items.Add("JPEG (*.jpg)")
                cmbFileFormat.Properties.Items.Add("Windows Bitmap File (*.bmp)")
                cmbFileFormat.Properties.Items.Add("Portable Network Graphics (*.png)")
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If MainModule.Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike AddComboItems, the TIFF list here starts with an uncompressed entry, so its indexes
    ''' are shifted by one against the mapping in SetFileExtension.
    ''' </summary>
    Private Sub addComboItems_Apned(ByVal strfl As String)
        Try
            cmbFileFormat.Properties.Items.Clear()
            If strfl.EndsWith(".tiff") Or strfl.EndsWith(".tif") Then
                cmbFileFormat.Properties.Items.Add("TIFF - Uncompress (*.tif)")
                cmbFileFormat.Properties.Items.Add("TIFF - Black & White (*.tif)")
                cmbFileFormat.Properties.Items.Add("TIFF- LZW (*.tif)")
            ElseIf strfl.EndsWith(".pdf") Then
                cmbFileFormat.Properties.Items.Add("PDF File (*.pdf)")
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If MainModule.Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the name of the default scanner source; a failure is logged and the label keeps its
    ''' previous text.
    ''' </summary>
    Private Sub SetScanParams() 'Shows the default scanner source
        Try
            lblSource.Text = EZTwain.DefaultSourceName().ToString
        Catch ex As Exception
            WriteLog(ex.ToString)
            If MainModule.Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the default source name contains "WIA". An empty name, or an
    ''' exception after the initial False assignment, yields False.
    ''' </summary>
    Private Function WIAScanner() As Boolean
        Try
            WIAScanner = False
            Dim strSource As String = ""
            strSource = EZTwain.DefaultSourceName().ToString
            If strSource = "" Then

            ElseIf InStr(strSource, "WIA") > 0 Then
                WIAScanner = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If MainModule.Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' The source manager is loaded only once per form, tracked by blnSourceLoaded, but it is
    ''' opened with this form as parent on every call. Auto-deskew and duplex are reset off each
    ''' time. Success is decided by the result of the second OpenDefaultSource call: 0 shows message
    ''' A35 and returns False.
    ''' </summary>
    Private Function OpenClearScanner() As Boolean
        Try
            If Not blnSourceLoaded Then
                EZTwain.LoadSourceManager()
            End If
            EZTwain.OpenSourceManager(Me.Handle)
            EZTwain.OpenDefaultSource()
            Application.DoEvents()
            EZTwain.SetAutoDeskew(False)
            EZTwain.EnableDuplex(False)
            blnSourceLoaded = True
            If EZTwain.OpenDefaultSource() = 0 Then
                OpenClearScanner = False
                XtraMessageBox.Show(Me, MainModule.Message("A35"), MainModule.strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information) : Exit Function
            Else
                OpenClearScanner = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If MainModule.Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Maps combo indexes to EZTwain settings: scan mode 0/1/2 selects bitonal, grayscale or
    ''' colour, and quality 0 to 4 selects 100 to 600 DPI. An index of -1 matches no case, so the
    ''' device keeps its current value.
    ''' </summary>
    Private Function SetScanMode() As Object 'Sets the mode of scan to be performed, order low to high.
        Try

            Select Case cmbScanMode.SelectedIndex
                Case 0
                    EZTwain.SetCurrentPixelType(ScanType.Bitonal) 'Changed from 3 as multipage bugfix
                Case 1
                    EZTwain.SetCurrentPixelType(ScanType.Grayscale)
                Case 2
                    EZTwain.SetCurrentPixelType(ScanType.Color)
            End Select


            Select Case cmbQuality.SelectedIndex
                Case 0
                    EZTwain.SetCurrentResolution(ScanResolution.Fast_100DPI) '= 100DPI
                Case 1
                    EZTwain.SetCurrentResolution(ScanResolution.Normal_150DPI) '= 150DPI
                Case 2
                    EZTwain.SetCurrentResolution(ScanResolution.Good_200DPI) '= 200DPI
                Case 3
                    EZTwain.SetCurrentResolution(ScanResolution.Better_300DPI) '= 300DPI
                Case 4
                    EZTwain.SetCurrentResolution(ScanResolution.Best_600DPI) '= 600DPI
            End Select

        Catch ex As Exception
            WriteLog(ex.ToString)
            If MainModule.Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Each paper index n becomes code n+1; for example "Paper US Legal" at index 3 sends 4. With
    ''' no selection (index -1) the method exits without calling SetPaperSize.
    ''' </summary>
    Private Function SetPageSize() As Object  'Sets page size to be used in scanning
        Try

            Select Case cmbPaperSize.SelectedIndex
                Case 0
                    intPaperSize = 1
                Case 1
                    intPaperSize = 2
                Case 2
                    intPaperSize = 3
                Case 3
                    intPaperSize = 4
                Case 4
                    intPaperSize = 5
                Case 5
                    intPaperSize = 6
                Case 6
                    intPaperSize = 7
                Case 7
                    intPaperSize = 8
                Case 8
                    intPaperSize = 9
                Case 9
                    intPaperSize = 10
                Case Else
                    Exit Function
            End Select
            EZTwain.SetPaperSize(intPaperSize)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If MainModule.Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function


    ''' <summary>
    ''' Returns True only when every check passes; each failed check shows its own message and
    ''' leaves False. A preview image must exist. The append path checks only the name in cmdflname,
    ''' while the new-file path also checks the save folder and the required profile fields. An
    ''' exception also leaves False.
    ''' </summary>
    Private Function CheckData() As Boolean 'Checks user entered data in text boxes is legal
        Dim strFileName As String = vbEmpty
        Try

            CheckData = False
            If pbxImagePreview.Image Is Nothing Then XtraMessageBox.Show(Me, MainModule.Message("A36"), MainModule.strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information) : Exit Function

            If blnApndflg = True Or rdgnew_apndScan.SelectedIndex = 1 Then
                If cmdflname.Text = "" Then XtraMessageBox.Show(Me, MainModule.Message("A125"), MainModule.strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information) : Exit Function


                ' Checkstring returning True means the name contains one of the forbidden
                ' characters, so the name is rejected.
                If MainModule.Checkstring(cmdflname.Text.Trim, "/\:*?""<>|") = True Then
                    XtraMessageBox.Show(MainModule.Message("A62") & vbCrLf & "\/:*?<>| ", MainModule.strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                    Exit Function
                End If

                If cmdflname.Text.Trim.Length > 50 Then
                    XtraMessageBox.Show(Me, MainModule.Message("A99") & " File name should not be more than 50 characters", MainModule.strDVTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                    Exit Function
                End If


            Else
                If Trim(txtflname.Text) = "" Then XtraMessageBox.Show(Me, MainModule.Message("A37"), MainModule.strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information) : Exit Function


                If MainModule.Checkstring(txtflname.Text.Trim, "/\:*?""<>|") = True Then
                    XtraMessageBox.Show(MainModule.Message("A62") & vbCrLf & "\/:*?<>| ", MainModule.strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                    Exit Function
                End If

                If txtflname.Text.Trim.Length > 50 Then
                    XtraMessageBox.Show(Me, MainModule.Message("A99") & " File name should not be more than 50 characters", MainModule.strDVTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                    Exit Function
                End If

                If Trim(txtflname.Text).StartsWith(".") Then XtraMessageBox.Show(Me, MainModule.Message("A98"), MainModule.strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation) : Exit Function

                ' Name and folder are joined only to measure their combined length, not to form a
                ' path. A 40-character name with a 215-character folder totals 255 and is
                ' rejected.
                strFileName = txtflname.Text.Trim + cmdSaveTo.Text.Trim
                If strFileName.Length > 250 Then
                    XtraMessageBox.Show(MainModule.Message("A99") & " The 'Save To' path should not be more than 250 characters", MainModule.strDVTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                    Exit Function
                End If

                If Trim(cmdSaveTo.Text) = "" Then XtraMessageBox.Show(Me, MainModule.Message("A38"), MainModule.strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information) : Exit Function

                ' intLoop is a shared field reused as the row counter, so other code relying on
                ' its value sees it changed.
                intLoop = 0
                While intLoop < gvProfile.RowCount
                    ' A row is mandatory when grid column 3 holds "1". Convert.ToString turns
                    ' DBNull or Nothing into "", so a null default counts as missing and the
                    ' property name is reported.
                    If gvProfile.GetRowCellValue(intLoop, gvProfile.Columns(3)) = "1" AndAlso Convert.ToString(gvProfile.GetRowCellValue(intLoop, gvProfile.Columns("DEFAULTVALUE"))) = "" Then
                        XtraMessageBox.Show(Me, MainModule.Message("A73") & " '" & gvProfile.GetRowCellValue(intLoop, gvProfile.Columns("PROPERTYNAME")) & "'", MainModule.strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information) : Exit Function
                    End If
                    intLoop = intLoop + 1
                End While
            End If

            CheckData = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If MainModule.Show_Error Then MsgBox(ex.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Appends the extension for the selected format index to strFiletosave unless it is already
    ''' there. The checks are case-sensitive, so "scan.TIF" with a TIFF format becomes
    ''' "scan.TIF.tif". "Invoice" with index 3 becomes "Invoice.jpg", while "photo.jpeg" stays
    ''' unchanged.
    ''' </summary>
    Private Sub SetFileExtension() 'Checks if valid file extension
        Try
            Select Case cmbFileFormat.SelectedIndex
                Case 0, 1
                    If Not strFiletosave.EndsWith(".tif") Then strFiletosave = strFiletosave & ".tif"

                Case 2
                    If Not strFiletosave.EndsWith(".pdf") Then strFiletosave = strFiletosave & ".pdf"

                Case 3
                    If Not strFiletosave.EndsWith(".jpeg") And Not strFiletosave.EndsWith(".jpg") Then strFiletosave = strFiletosave & ".jpg"

                Case 4
                    If Not strFiletosave.EndsWith(".bmp") Then strFiletosave = strFiletosave & ".bmp"

                Case 5
                    If Not strFiletosave.EndsWith(".png") Then strFiletosave = strFiletosave & ".png"

            End Select

            ' The page count caption is cleared after the name is fixed.
            BarbtnPageCount.Caption = ""

        Catch ex As Exception
            WriteLog(ex.ToString)
            If MainModule.Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

#End Region

End Class
End Namespace
