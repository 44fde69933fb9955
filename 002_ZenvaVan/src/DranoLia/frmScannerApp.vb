' Handles part of the scanner form's work: editing profile values in a grid, previewing scans,
' picking an existing vault file to append scanned pages to, adjusting advanced scan settings, and
' switching between new-file and append modes. The append path opens the vault picker and checks
' the chosen file out. It then confirms the file can be loaded and, for PDFs, that its producer
' string names the scanning library, before filling the form from the file's record. Form-level
' fields such as strPTag, strFullParentIDPath, strApndFileId and blnApndflg are shared across
' handlers and track which file is checked out; switching back to new-file mode undoes that
' checkout. Most handlers log exceptions through WriteLog and show them only when Show_Error is
' set.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.Management
Imports Microsoft.Win32
Imports DevExpress.XtraGrid
Imports Microsoft.VisualBasic.Compatibility
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base

Namespace DranoLia
Partial Public Class frmScanner
    Inherits XtraForm


    Private Sub gvprofile_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvProfile.CellValueChanged
        Dim strValue As String
        Try

            ' blnhandle is a one-shot flag: while it is raised, the DEFAULTVALUE of row inthandle
            ' is cut down to its first space-separated token, so "abc def" becomes "abc".
            If blnhandle = True Then

                If Not IsDBNull(gvProfile.GetRowCellValue(inthandle, "DEFAULTVALUE")) Then
                    strValue = CType(gvProfile.GetRowCellValue(inthandle, "DEFAULTVALUE"), String)
                    If strValue <> Nothing Then
                        Dim stringSeparators As String() = New String(2) {}
                        stringSeparators = strValue.Split(" ")
                        ' The flag is cleared before SetRowCellValue because that call raises
                        ' CellValueChanged again; clearing it first keeps the re-entrant call from
                        ' trimming a second time.
                        blnhandle = False
                        Me.gvProfile.SetRowCellValue(inthandle, "DEFAULTVALUE", stringSeparators(0).ToString)
                    End If
                    blnhandle = False
                End If
                blnhandle = False
            End If


            ' Every edit is then checked with CheckPropertyValue; when that returns True, the
            ' edited cell is blanked and message A11 is shown.
            If (CheckPropertyValue((gvProfile.GetRowCellValue(e.RowHandle, "DEFAULTVALUE")).ToString())) Then
                Me.gvProfile.SetRowCellValue(e.RowHandle, "DEFAULTVALUE", "")
                XtraMessageBox.Show(Me, Message("A11"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception

            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
#Region "Private Function"

    ''' <summary>
    ''' Forwards the vault dialog's NewCabinetFolder event to NewCabinetFolder, always passing False
    ''' as the third argument.
    ''' </summary>
    Private Sub frmOpVault_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles frmOpVault.NewCabinetFolder
        NewCabinetFolder(blnIsFolder, strpath, False)
    End Sub

    '''''' <summary>
    '''''' This function is used to refresh the Image
    '''''' </summary>
    Private Sub RefreshPicImage(ByVal hdibNew As IntPtr)
        ' Takes ownership of hdibNew. The previously held DIB is freed only when a different
        ' handle arrives, so passing the current Hdib just redraws it. The old preview Image is
        ' disposed before it is replaced, and a zero handle leaves the preview empty.
        Try
            If Hdib.Equals(hdibNew) = False Then
                If Hdib.Equals(IntPtr.Zero) = False Then
                    EZTwain.DIB_Free(Hdib)
                    Hdib = IntPtr.Zero
                End If
                Hdib = hdibNew
            End If
            If IsNothing(pbxImagePreview.Image) = False Then
                pbxImagePreview.Image.Dispose()
                pbxImagePreview.Image = Nothing
            End If
            If Hdib.Equals(IntPtr.Zero) = False Then
                pbxImagePreview.Image = EZTwain.DibToImage(Hdib)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#Region "Scanner Events"
    ''''''' <summary>
    ''''''' This function is used for executing the scanner 
    ''''''' </summary>
    Private Sub cmdPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreview.Click
        Try
            ' Runs a preview scan through Scanning_Document(False) and leaves Save disabled
            ' afterwards.
            Scanning_Document(False)

            cmdSave.Enabled = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub txtFileName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Try

            ' Rejects a fixed list of character codes by marking the key handled, so those
            ' characters never enter the file name; every other key passes through.
            Select Case Asc(e.KeyChar)
                Case 47, 92, 58, 63, 42, 60, 62, 37, 35, 124, 126, 34
                    e.Handled = True
                Case Else
                    e.Handled = False
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub cmdflname_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles cmdflname.ButtonClick
        Dim blnChkdOut As Boolean = False
        Try

            ' Opens the vault picker. Only the first selection is used: arrNamePath(0) supplies
            ' the display path and arrIDPath(0) the ID path of the chosen file.
            frmOpVault = New Openvault.frmOpenvault(strUserId, "APPEND_PDF_VISAGE", "", False, "*.msg", "DV", False)

            If (frmOpVault.ShowDialog() = DialogResult.OK) Then
                strflnm = frmOpVault.arrNamePath(0).ToString
                ' strflnm keeps only the text after the last backslash, while strFlNamePath drops
                ' everything up to and including the first backslash; "Root\Docs\a.pdf" gives
                ' "a.pdf" and "Docs\a.pdf".
                strflnm = strflnm.Substring(strflnm.LastIndexOf("\") + 1)
                strFlNamePath1 = frmOpVault.arrNamePath(0).ToString
                strFlNamePath = frmOpVault.arrNamePath(0).ToString

                strFlNamePath = strFlNamePath.Substring(strFlNamePath.IndexOf("\") + 1)
                ' The local copy is expected under the configured CheckoutPath joined with that
                ' relative path; with no CheckoutPath configured, the selection is abandoned after
                ' message A166.
                strfladrs = getXml("CheckoutPath")
                If (strfladrs = "") Then
                    XtraMessageBox.Show(Me, Message("A166"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
                strfladrs = strfladrs + strFlNamePath
                strFullParentIDPath = frmOpVault.arrIDPath(0).ToString
                ' The previous strPTag is kept in strptag_org, then strPTag takes the last segment
                ' of the ID path, which is the chosen file's ID.
                strptag_org = strPTag
                strPTag = Path.GetFileName(strFullParentIDPath)
                ' A file checked out by an earlier append selection is released before the new one
                ' is checked out, so the previous checkout is not left behind.
                If (Not strApndFileId Is Nothing Or Not strApndFileId = "") Then
                    If IsCheckOut(strApndFileId) = True Then
                        UndoCheckout_fromScanner(strApndFileId)
                        strApndFileId = Nothing
                    End If
                End If
                frmOpVault.Dispose()
                ' A file that is already checked out is refused with message A94. Otherwise
                ' flchkout performs the checkout, and blnChkdOut records it so the Catch block can
                ' undo it.
                If IsCheckOut(strPTag) = False Then
                    If flchkout(strFullParentIDPath, strflnm) = True Then
                        blnChkdOut = True
                        ' Only PDF, TIFF and DCX files are probe-loaded. Page 0 is loaded into a
                        ' DIB only to confirm the library can read the file, and the DIB is freed
                        ' at once.
                        If (strfladrs.ToLower.EndsWith(".pdf") Or strfladrs.ToLower.EndsWith(".tif") Or strfladrs.ToLower.EndsWith(".dcx") Or strfladrs.ToLower.EndsWith(".tiff")) Then
                            Dim hdibChk As IntPtr
                            EZTwain.DIB_SelectPageToLoad(0)
                            hdibChk = EZTwain.DIB_LoadFromFilename(strfladrs)
                            ' A load failure undoes the checkout and leaves the form unchanged,
                            ' showing A169 for PDFs and A126 for the other formats.
                            If (hdibChk.Equals(IntPtr.Zero)) Then
                                If strfladrs.ToLower.EndsWith(".pdf") Then
                                    XtraMessageBox.Show(Me, Message("A169"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Else
                                    XtraMessageBox.Show(Me, Message("A126"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If

                                UndoCheckout_fromScanner(Path.GetFileName(strFullParentIDPath))
                                EZTwain.DIB_Free(hdibChk)
                                Exit Sub
                            Else
                                EZTwain.DIB_Free(hdibChk)

                                If strfladrs.ToLower.EndsWith(".pdf") Then
                                    Dim A As Integer
                                    Dim strProducername As String
                                    ' The PDF is opened in the main form's PDF editor only to read
                                    ' its Producer, and New then resets the editor. Appending is
                                    ' allowed only when the producer contains EZTWAIN or EZPDF,
                                    ' compared in upper case; an empty or different producer
                                    ' undoes the checkout.
                                    A = objMain.AxVSPDFEditmain.Load(strfladrs, "")

                                    strProducername = objMain.AxVSPDFEditmain.getProducer()
                                    objMain.AxVSPDFEditmain.[New]()

                                    If strProducername = "" OrElse (InStr(strProducername.ToUpper, "EZTWAIN") = 0 And InStr(strProducername.ToUpper, "EZPDF") = 0) Then
                                        XtraMessageBox.Show(Me, Message("A169"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        UndoCheckout_fromScanner(Path.GetFileName(strFullParentIDPath))
                                        Exit Sub
                                    End If
                                End If
                            End If

                        End If

                        ' On success the form is locked into append mode. The save location and
                        ' description come from the chosen file and can no longer be edited, and
                        ' the profile is reloaded for its ID.
                        cmdflname.Text = strflnm
                        cmdSaveTo.Text = strFlNamePath
                        cmdSaveTo.Enabled = False

                        SetScanDetails_Apnd()
                        SetcmbFileFormatText(cmdflname.Text.Trim())
                        chkMultiplePage.Enabled = True
                        strPTag = Path.GetFileName(strFullParentIDPath)
                        ' strApndFileId now names the checked-out file; the mode switch and the
                        ' next picker selection use it to undo this checkout.
                        strApndFileId = strPTag
                        GetProfile()
                        ' Single quotes in the file ID are doubled so the ID stays inside the SQL
                        ' string literal of the description query.
                        txtDesc.Text = objDB.cmdExecuteScalar("select filedesc from container where fileid='" & Replace(strPTag, "'", "''") & "'", False)
                        txtDesc.Enabled = False
                        ' The format combo follows the extension. Index 0 is the black-and-white
                        ' TIFF entry and index 2 the PDF entry, in the list built by
                        ' rdgnew_apndScan_SelectedIndexChanged; only the TIFF branch re-enables
                        ' the combo.
                        If Path.GetExtension(strflnm).ToLower() = ".tif" Or Path.GetExtension(strflnm).ToLower() = ".tiff" Then
                            cmbFileFormat.SelectedIndex = 0
                            cmbFileFormat.Enabled = True
                        ElseIf Path.GetExtension(strflnm).ToLower() = ".pdf" Then
                            cmbFileFormat.SelectedIndex = 2
                        End If
                    Else
                        ' When flchkout fails, the picker and the multi-page option stay available
                        ' so another file can be chosen.
                        cmdflname.Enabled = True
                        chkMultiplePage.Enabled = True
                        Exit Sub
                    End If

                Else
                    XtraMessageBox.Show("File" & Message("A94"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Else
                frmOpVault.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' If the failure came after the checkout, the checkout is undone and strApndFileId
            ' cleared, so an aborted selection leaves nothing checked out.
            If blnChkdOut = True Then
                UndoCheckout_fromScanner(Path.GetFileName(strFullParentIDPath))
                strApndFileId = Nothing
            End If
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks out the item whose ID is the last segment of strIDPath. It returns False after a
    ''' message when that ID is empty or not found (A43) or is already checked out (A94).
    ''' </summary>
    Private Function flchkout(ByVal strIDPath As String, ByVal strFileName As String) As Boolean
        Try
            Dim _clsCheckInCheckout As clsCheckInCheckout
            Dim rowFolder As DataRow
            Dim strID As String

            strID = Path.GetFileName(strIDPath)
            _clsCheckInCheckout = New clsCheckInCheckout(False)
            _clsCheckInCheckout.SetCheckoutParameter(False, False, False)

            If strID.ToString() <> "" AndAlso IsFileFolderExist(strID.ToString()) = True Then
                If IsCheckOut(strID.ToString()) = False Then
                    ' Checkout takes a DataRow, so a throwaway table with ID, path and Name
                    ' columns supplies the row; the row is never added to the table.
                    Dim FileTable As New DataTable
                    FileTable.Columns.Add("ID")
                    FileTable.Columns.Add("path")
                    FileTable.Columns.Add("Name")
                    rowFolder = FileTable.NewRow()
                    rowFolder("ID") = strID
                    rowFolder("Name") = strFileName
                    rowFolder("path") = strIDPath
                    _clsCheckInCheckout.Checkout(rowFolder)
                Else
                    XtraMessageBox.Show("File" & Message("A94"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            Else
                XtraMessageBox.Show((Message("A43")), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            _clsCheckInCheckout = Nothing
            Return True
        Catch ex As Exception
            ' Exceptions are not logged here. The function then ends without a Return and yields
            ' the default False, so callers treat it as a failed checkout.
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    Private Sub gvProfile_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles gvProfile.CustomColumnDisplayText
        Try
            ' For the value column on rows whose DATATYPE is "Date", non-empty values are shown as
            ' short dates in the current culture; DBNull or empty values keep their default text.
            If e.Column Is gvProfile.Columns.ColumnByName("colValue") Then
                Dim columnDataType As String
                columnDataType = CType(gvProfile.GetRowCellValue(e.RowHandle, gvProfile.Columns("DATATYPE")), String)
                Dim datevalue As New Date
                If columnDataType = "Date" Then
                    If (Not IsDBNull(gvProfile.GetRowCellValue(e.RowHandle, e.Column)) AndAlso (gvProfile.GetRowCellValue(e.RowHandle, e.Column) <> "")) Then
                        datevalue = CDate(gvProfile.GetRowCellValue(e.RowHandle, e.Column))
                    Else
                        Exit Sub
                    End If

                    e.DisplayText = datevalue.ToShortDateString
                End If
            End If
            ' The REQUIREDFIELD column shows "Yes" only for the value "1" and "No" for anything
            ' else, including an empty value.
            If e.Column Is gvProfile.Columns("REQUIREDFIELD") Then
                Dim columnDataType As String
                columnDataType = CType(gvProfile.GetRowCellValue(e.RowHandle, gvProfile.Columns("REQUIREDFIELD")), String)
                If columnDataType = "1" Then
                    e.DisplayText = "Yes"
                Else
                    e.DisplayText = "No"
                End If

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub LnkChngScanner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LnkChngScanner.Click
        Try
            ' Shows the scanning library's source-selection dialog, owned by this form. The label
            ' then shows whatever source is now the default, whether or not the user changed it.
            EZTwain.SelectImageSource(Me.Handle)
            lblSource.Text = EZTwain.DefaultSourceName().ToString
            LnkChngScanner.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub lnkAdvSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkAdvSetting.Click
        Try

            ' The dialog is seeded with the current form-level settings and the selected
            ' file-format index. The settings are copied back only on OK, and the dialog is
            ' disposed on either branch.
            objfrmAdvancedSettings = New frmAdvancedScanSettings(intBrightness, intContrast, intThreshold, blnChkDuplex, blnchkSkipBlnkPg, blnChkDeskew, dblInkCoverage, cmbFileFormat.SelectedIndex)
            objfrmAdvancedSettings.ShowDialog()
            If objfrmAdvancedSettings.DialogResult = DialogResult.OK Then
                ' Turning duplex on also checks multi-page scanning, but only while that checkbox
                ' is enabled.
                If (objfrmAdvancedSettings.chkDuplex.CheckState And chkMultiplePage.Enabled) Then
                    chkMultiplePage.Checked = True
                End If
                intBrightness = Convert.ToInt32(objfrmAdvancedSettings.spnBright.Value)
                intContrast = Convert.ToInt32(objfrmAdvancedSettings.spnContrast.Value)
                intThreshold = Convert.ToInt32(objfrmAdvancedSettings.spnThreshold.Value)
                blnChkDuplex = objfrmAdvancedSettings.chkDuplex.Checked
                blnchkSkipBlnkPg = objfrmAdvancedSettings.chkSkipBlnkPg.Checked
                blnChkDeskew = objfrmAdvancedSettings.chkDeskew.Checked
                ' Ink coverage is read only when blank-page skipping is on, converting the percent
                ' spinner to a fraction (5 becomes 0.05); otherwise the previous dblInkCoverage is
                ' kept.
                If blnchkSkipBlnkPg = True Then
                    dblInkCoverage = (objfrmAdvancedSettings.spnInkCoverage.Value) / 100
                End If
                objfrmAdvancedSettings.Dispose()

            Else
                objfrmAdvancedSettings.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Returns whether the form may close. It asks with message A158 only while the Scan button
    ''' reads Ca&amp;ncel and Save is enabled, and a No answer keeps the form open. After an
    ''' exception the default False is returned.
    ''' </summary>
    Private Function On_Closing() As Boolean
        Try


            If cmdScan.Text = "Ca&ncel" And cmdSave.Enabled = True Then
                If (XtraMessageBox.Show(Me, Message("A158"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function
    Private Sub LnkChngScanner_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LnkChngScanner.KeyDown
        Try
            ' Pressing Enter on the link runs the same code as clicking it.
            If e.KeyData = Keys.Return Then LnkChngScanner_Click(sender, e)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub lnkAdvSetting_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lnkAdvSetting.KeyDown
        Try
            ' Pressing Enter on the link opens the advanced settings just as a click does.
            If e.KeyData = Keys.Return Then lnkAdvSetting_Click(sender, e)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Control Events"
    Private Sub chkMakeNewFile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMakeNewFile.CheckedChanged
        Try
            ' Makes the two options mutually exclusive. Checking this one clears the blank-page
            ' option, whose own handler then does nothing because that box is now unchecked.
            If chkMakeNewFile.Checked Then chkblnkpage.Checked = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub chkblnkpage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkblnkpage.CheckedChanged
        Try
            ' The mirror of chkMakeNewFile_CheckedChanged: checking the blank-page option clears
            ' the new-file option.
            If chkblnkpage.Checked Then chkMakeNewFile.Checked = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub txtflname_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtflname.GotFocus

        Try
            ' blnLoadGrid is raised when new-file mode is set up. On the first focus afterwards,
            ' the flag is cleared before the grid focus moves, so the nested txtflname.Focus call
            ' does not repeat this block.
            If blnLoadGrid = True Then
                blnLoadGrid = False
                gvProfile.FocusedColumn = gvProfile.Columns("DEFAULTVALUE")
                gvProfile.FocusedRowHandle = -99999
                txtflname.Focus()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then VB.MsgBox(ex.ToString)
        End Try


    End Sub

    Private Sub rdgnew_apndScan_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdgnew_apndScan.SelectedIndexChanged
        Try
            ' Index 0 switches to scanning a new file; index 1 switches to appending to an
            ' existing vault file.
            If (rdgnew_apndScan.SelectedIndex = 0) Then
                ' Leaving append mode with a file still tracked undoes its checkout. The target is
                ' then reset to the node focused in the main explorer tree, whose column 1
                ' supplies the ID path and column 0 the text shown as the save location.
                If ((blnApndflg = True) OrElse (strApndFileId IsNot Nothing)) Then
                    UndoCheckout_fromScanner(Path.GetFileName(strPTag))
                    strApndFileId = Nothing
                    strPTag = Path.GetFileName(objMain.trvExplorer.FocusedNode.GetValue(1))
                    strFullParentIDPath = objMain.trvExplorer.FocusedNode.GetValue(1)
                    cmdSaveTo.Text = objMain.trvExplorer.FocusedNode.GetValue(0)
                Else
                    ' With no file tracked, the target is reset to the focused tree node only when
                    ' the current parent ID segment starts with "FL"; any other parent stays, and
                    ' strPTag takes the full ID path.
                    If Path.GetFileName(strFullParentIDPath).StartsWith("FL") Then
                        strPTag = Path.GetFileName(objMain.trvExplorer.FocusedNode.GetValue(1))
                        strFullParentIDPath = objMain.trvExplorer.FocusedNode.GetValue(1)
                        cmdSaveTo.Text = objMain.trvExplorer.FocusedNode.GetValue(0)
                    Else
                        strPTag = strFullParentIDPath
                    End If

                End If
                blnApndflg = False
                GetProfile()

                ' The format list is rebuilt in a fixed order that the append handler relies on (0
                ' is black-and-white TIFF, 2 is PDF). Each scan combo is then restored from its
                ' saved configuration value.
                cmbFileFormat.Properties.Items.Clear()
                cmbFileFormat.Properties.Items.Add("TIFF - Black & White (*.tif)")
                cmbFileFormat.Properties.Items.Add("TIFF- LZW (*.tif)")
                cmbFileFormat.Properties.Items.Add("PDF File (*.pdf)")
                cmbFileFormat.Properties.Items.Add("JPEG (*.jpg)")
                cmbFileFormat.Properties.Items.Add("Windows Bitmap File (*.bmp)")
                cmbFileFormat.Properties.Items.Add("Portable Network Graphics (*.png)")
                strMode = getXml("scanmode")
                cmbScanMode.SelectedItem = strMode
                strQuality = getXml("scanquality")
                cmbQuality.SelectedItem = strQuality
                strPaperSize = getXml("scanpapersize")
                cmbPaperSize.SelectedItem = strPaperSize
                strFileFormat = getXml("scanfileformat")
                cmbFileFormat.SelectedItem = strFileFormat
                blnLoadGrid = True
                txtflname.Enabled = True
                txtflname.Visible = True
                txtflname.Focus()
                cmdflname.Visible = False
                cmdflname.Text = ""
                txtDesc.Text = ""
                txtDesc.Enabled = True
                cmdSaveTo.Enabled = True
                cmbProfile.Enabled = True
                gdProfile.Enabled = True
                cmbFileFormat.Enabled = True
                ' The file-splitting options return only when multi-page scanning is checked, and
                ' the page-count spinner only when splitting into new files is also checked.
                If chkMultiplePage.Checked Then
                    chkMakeNewFile.Enabled = True
                    chkblnkpage.Enabled = True
                    If chkMakeNewFile.Checked Then
                        spnNoOfPages.Enabled = True
                        lblpages.Enabled = True
                    End If
                End If

            ElseIf (rdgnew_apndScan.SelectedIndex = 1) Then

                txtflname.Enabled = False
                txtflname.Visible = False
                cmdflname.Visible = True
                ' With blnApndflg set, the append target is already fixed, so the picker and the
                ' mode switch are locked and the profile reloaded. Otherwise the profile list and
                ' grid are emptied until a file is picked through cmdflname.
                If blnApndflg = True Then

                    cmdflname.Enabled = False
                    rdgnew_apndScan.Enabled = False
                    GetProfile()
                Else
                    cmdflname.Enabled = True
                    cmbProfile.Properties.Items.Clear()
                    gdProfile.DataSource = Nothing
                    gvProfile.RefreshData()
                End If
                ' In append mode the description, save location, profile, format and
                ' file-splitting controls are all disabled; the picker handler fills the
                ' description and profile from the chosen file.
                txtDesc.Enabled = False
                cmdSaveTo.Enabled = False
                cmbProfile.Enabled = False
                gdProfile.Enabled = False
                cmbFileFormat.Enabled = False
                chkMakeNewFile.Enabled = False
                chkblnkpage.Enabled = False
                spnNoOfPages.Enabled = False
                lblpages.Enabled = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try

    End Sub
#End Region
End Class
End Namespace
