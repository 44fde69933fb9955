' Saves the pages a scan left in the temp "Melranex" folder, either by checking in a new version
' of an existing file or by importing them as new files. cmdSave_Click picks the path. The
' check-in path builds a one-row table and passes it to clsFile.CheckIn. The import path renames
' the temp scan files to the target name, rebuilds dsFile through Schema_dataset and
' Fill_FilesInfo, then calls clsFile.Import and either deletes the renamed files or renames them
' back. savesticky_settings writes the current scan options to the settings XML that getXml reads
' back. FillContainer and FillProfile add rows to the "Container" and "FileProfile" tables of
' dsFile, so dsFile must already hold those tables.
Imports System.IO
Imports System.Drawing.Imaging
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DranoLia
Partial Public Class frmScanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Save The Imported Files"
    ''' <summary>
    ''' Runs when Save is clicked. The Finally block closes the TWAIN session on every exit,
    ''' including the early Exit Sub returns, so each save attempt ends with the scanner source
    ''' released.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim intImgcnt As Integer = 0
        blnfstpg = True

        Dim arrNewFilename() As String
        Dim ArrayToAdd As New ArrayList
        Dim blnstatus As Boolean
        Dim drfileinfo As DataRow
        Dim dtFiles As DataTable

        Try
            Me.Cursor = Cursors.WaitCursor
            ' The target name is read before validation and read again further down, because later
            ' helper calls work on strFiletosave as shared form state.
            strFiletosave = txtflname.Text.Trim
            ' If validation fails the handler returns here, but the Finally block still resets the
            ' cursor, calls EnableDisableItems(0) and unloads the TWAIN manager.
            If CheckData() = False Then
                Exit Sub
            End If
            ' Save stays disabled after a successful save. Only the two failure branches enable it
            ' again.
            cmdSave.Enabled = False
            cmdClose.Enabled = True

            ' This is the append (check-in) path. It runs when the append flag is set or when the
            ' second option of the new/append radio group is selected.
            If blnApndflg = True Or rdgnew_apndScan.SelectedIndex = 1 Then
                blnClickOnGrid = True

                ' Builds a single-row table with the Name, Path, ID, Size and OCR columns that
                ' clsFile.CheckIn reads for the new version.
                dtFiles = New DataTable
                Dim dcFiles(4) As DataColumn
                dcFiles(0) = New DataColumn("Name", Type.GetType("System.String"))
                dcFiles(1) = New DataColumn("Path", Type.GetType("System.String"))
                dcFiles(2) = New DataColumn("ID", Type.GetType("System.String"))
                dcFiles(3) = New DataColumn("Size", Type.GetType("System.Double"))
                dcFiles(4) = New DataColumn("OCR", Type.GetType("System.Double"))
                dtFiles.Columns.AddRange(dcFiles)

                drfileinfo = dtFiles.NewRow
                drfileinfo("Name") = cmdflname.Text.Trim
                ' The file ID is the last segment of strFullParentIDPath.
                drfileinfo("ID") = Path.GetFileName(strFullParentIDPath)
                ' GetPath returns a '>'-separated string, and only the part before the first '>'
                ' is used as the stored path.
                arrNewFilename = GetPath(drfileinfo("ID"), "N").Split(">"c)
                drfileinfo("Path") = arrNewFilename(0)
                ' Single quotes in the ID are doubled so the value stays a valid SQL string
                ' literal in the filesize lookup.
                drfileinfo("Size") = objDB.cmdExecuteScalar("select filesize from container where fileid='" & Replace(CStr(drfileinfo("ID")), "'", "''") & "'", False)

                If chkOCR.Checked = True Then
                    drfileinfo("OCR") = 1
                Else
                    drfileinfo("OCR") = 0
                End If

                ' The check-in result chooses the branch: on success the form is reset for a new
                ' scan, and on failure the scan stays pending so it can be retried.
                blnstatus = clsFile.CheckIn(True, blnkeepchckout, drfileinfo)

                If blnstatus = True Then
                    cmdflname.Enabled = True
                    'Updating Doc versions in Hashtable
                    EditHashTable(Path.GetFileName(Path.GetDirectoryName(strFullParentIDPath)), True)

                    cmdflname.Text = ""
                    txtDesc.Text = ""
                    txtflname.Text = ""
                    rdgnew_apndScan.Properties.ReadOnly = False

                    grpProfile.Enabled = True
                    gdProfile.Enabled = True
                    'Reset to allow edit.
                    gvProfile.Columns(2).OptionsColumn.AllowEdit = True
                    cmbProfile.Enabled = True

                    ' In the format list filled below, indexes 0 to 2 are the TIFF and PDF entries
                    ' that can hold several pages. JPEG, BMP and PNG (3 to 5) turn off the
                    ' multi-page option.
                    If cmbFileFormat.SelectedIndex > 2 Then
                        chkMultiplePage.Enabled = False
                    Else
                        chkMultiplePage.Enabled = True
                    End If
                    If chkMultiplePage.Checked = True Then
                        chkMakeNewFile.Enabled = True
                        chkblnkpage.Enabled = True
                    Else
                        chkMakeNewFile.Enabled = False
                        chkblnkpage.Enabled = False
                    End If

                    cmbFileFormat.Enabled = True
                    cmbFileFormat.Properties.ReadOnly = False
                    If chkScanUI.Checked = False Then
                        Me.cmbPaperSize.Enabled = True
                        Me.cmbQuality.Enabled = True
                    End If
                    ' Black-and-white TIFF (index 0) forces scan mode index 0 and quality index 3,
                    ' and locks the scan mode box.
                    If cmbFileFormat.SelectedIndex = 0 Then
                        cmbScanMode.SelectedIndex = 0
                        cmbQuality.SelectedIndex = 3
                        cmbScanMode.Enabled = False
                    Else
                        If chkScanUI.Checked = False Then
                            cmbScanMode.Enabled = True
                        End If

                    End If
                    cmdSave.Enabled = False

                    txtDesc.Enabled = True
                    cmdSaveTo.Text = ""
                    cmdSaveTo.Enabled = True
                    grpOptions.Enabled = True
                    cmdflname.Enabled = True
                    strApndFileId = Nothing
                    rdgnew_apndScan.Properties.ReadOnly = False
                    rdgnew_apndScan.Enabled = True

                    blnSavedSuccess = True
                    cmdflname.Text = ""
                    txtDesc.Text = ""
                    txtflname.Text = ""

                    'Again Scanning (if More Page)and Fill File Format list
                    With cmbFileFormat.Properties.Items
                        ' Every Select Case on cmbFileFormat.SelectedIndex in this form depends on
                        ' this order: 0 and 1 are TIFF, 2 is PDF, 3 is JPEG, 4 is BMP and 5 is
                        ' PNG.
                        .Clear()
                        .Add("TIFF - Black & White (*.tif)")
                        .Add("TIFF- LZW (*.tif)")
                        .Add("PDF File (*.pdf)")
                        .Add("JPEG (*.jpg)")
                        .Add("Windows Bitmap File (*.bmp)")
                        .Add("Portable Network Graphics (*.png)")
                    End With

                    ' Restores the last saved options from the XML settings. SelectedItem only
                    ' changes when the stored text exactly matches an item in the list.
                    strMode = getXml("scanmode")
                    cmbScanMode.SelectedItem = strMode
                    strQuality = getXml("scanquality")
                    cmbQuality.SelectedItem = strQuality
                    strPaperSize = getXml("scanpapersize")
                    cmbPaperSize.SelectedItem = strPaperSize
                    strFileFormat = getXml("scanfileformat")
                    cmbFileFormat.SelectedItem = strFileFormat
                    pbxImagePreview.Image = Nothing
                    ' Resets the preview to its default box, pbxwd+20 by pbxht+20, at the panel
                    ' origin in Squeeze mode, with scrolling off.
                    pbxImagePreview.Size = New Size(pbxwd + 20, pbxht + 20)
                    Panel1.Location = New Point(0, 30)
                    pbxImagePreview.Location = New Point(3, 3)
                    pbxImagePreview.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
                    Panel1.AutoScroll = False
                    txtPageNo.Text = "Page:        "
                    disableEnablebarImage(0)
                    pbxImagePreview.Refresh()

                    ' Runs after the values are restored from XML, so the restored combo choices
                    ' are written back together with the current checkbox states.
                    savesticky_settings()
                    grpOptions.Enabled = True
                    cmdScan.Text = "&Scan"
                    cmdScan.Enabled = True
                    BarbtnPageCount.Caption = "Total Page(s) " & 0
                    blnApndflg = False
                    rdgnew_apndScan.SelectedIndex = 0
                    ' Updates the hashtable a second time, this time for the folder taken from the
                    ' path that GetPath returned.
                    EditHashTable(Path.GetDirectoryName(arrNewFilename(0)), True)
                    ' When the saved file's folder is the node focused in the explorer tree,
                    ' blnfillPage is set. Otherwise this branch leaves the flag as it was.
                    If Path.GetFileName(Path.GetDirectoryName(arrNewFilename(0))) = Path.GetFileName((objMain.trvExplorer.FocusedNode.Item("Path"))) Then
                        blnfillPage = True
                    End If

                    Exit Sub
                Else
                    ' A failed check-in keeps the scanned pages: the scan button becomes Cancel
                    ' and Save is enabled again for a retry.
                    cmdScan.Text = "Ca&ncel"
                    cmdSave.Enabled = True
                    Exit Sub
                End If
            End If
            strFiletosave = txtflname.Text.Trim
            ' The folder listing is taken once, before any renames, so the files renamed inside
            ' the loops below do not change the set being enumerated.
            Dim importdirectory As DirectoryInfo = New DirectoryInfo(Path.GetTempPath & "Melranex")
            Dim dircolltn() As FileInfo = importdirectory.GetFiles
            Dim filecolltn As FileInfo

            ' dsFile is rebuilt on every import so rows from an earlier save are not imported
            ' again.
            dsFile = Schema_dataset()

            'To runtime added no of pages to import
            If chkMultiplePage.Checked = True Then
                'Scanning multi or onePage scan in new file 
                If (chkMakeNewFile.Checked = True Or chkblnkpage.Checked = True) Then
                    'Filling filedetails dataset
                    Dim arrExistFile As New ArrayList

                    SetFileExtension()
                    Dim ImporttoFilename As String
                    ' Puts a SQL LIKE wildcard before the extension. For example, "Report.tif"
                    ' becomes "Report%.tif", and upper-cased this matches REPORT.TIF, REPORT1.TIF
                    ' and similar names. The name must contain a dot at this point, or Insert
                    ' throws and the Catch block logs it.
                    ImporttoFilename = strFiletosave.Insert(strFiletosave.LastIndexOf("."), "%")

                    Dim dr As FbDataReader
                    ' Collects the lower-cased names of files in folder strPTag that match the
                    ' pattern and are not flagged deleted. These names are taken when picking new
                    ' names.
                    dr = objDB.cmdExecuteReader("select filename from container where folderid='" & Replace(strPTag, "'", "''") & "' and upper(filename) like'" & Replace(UCase(ImporttoFilename), "'", "''") & "' and filedeleteflag<>'Y'")
                    If dr.HasRows = True Then
                        While dr.Read
                            arrExistFile.Add(dr(0).ToString.ToLower)
                        End While
                    End If
                    dr.Close()

                    Select Case cmbFileFormat.SelectedIndex
                        '_tmpScan1.tif 
                        Case 0, 1
                            For Each filecolltn In dircolltn
                                ' Only numbered page files count. For "_tmpScan3.tif" the
                                ' character before the dot is '3', Substring(8, 1) gives "3" and
                                ' intImgcnt becomes 4. The plain "_tmpScan.tif" ends in 'n' before
                                ' the dot and is skipped.
                                If filecolltn.Name Like "_tmpScan*.tif" Or filecolltn.Name Like "_tmpScan*.tiff" Then
                                    If filecolltn.Name.Substring(filecolltn.Name.LastIndexOf(".") - 1, 1) <> "n" Then
                                        intImgcnt = CInt(filecolltn.Name.Substring(8, filecolltn.Name.LastIndexOf(".") - 8)) + 1
                                        ' strFiletosave, as it stands after this call, is recorded
                                        ' as taken so the next page in the loop gets a different
                                        ' name.
                                        Chk_File_Exist(intImgcnt, txtflname.Text.Trim, arrExistFile)
                                        arrExistFile.Add(strFiletosave.ToLower)
                                        ' A page file is renamed and queued for import only if
                                        ' EZTwain reports at least one page in it.
                                        If EZTwain.DIB_GetFilePageCount(filecolltn.FullName) > 0 Then
                                            ' FileSystem.Rename moves the file within the temp
                                            ' folder. It throws if the target already exists, and
                                            ' the Catch block handles that.
                                            FileSystem.Rename(filecolltn.FullName, Path.GetTempPath & "Melranex\" & strFiletosave)
                                            ArrayToAdd.Add(strFiletosave)
                                        End If
                                    End If
                                End If
                            Next
                        Case 2
                            '_tmpScan1.pdf
                            For Each filecolltn In dircolltn
                                ' Same numbered-page handling as the TIFF case, for PDF output.
                                ' Both casings of the extension are accepted.
                                If filecolltn.Name Like "_tmpScan*.pdf" Or filecolltn.Name Like "_tmpScan*.Pdf" Then
                                    If filecolltn.Name.Substring(filecolltn.Name.LastIndexOf(".") - 1, 1) <> "n" Then
                                        intImgcnt = CInt(filecolltn.Name.Substring(8, filecolltn.Name.LastIndexOf(".") - 8)) + 1
                                        Chk_File_Exist(intImgcnt, txtflname.Text.Trim, arrExistFile)
                                        arrExistFile.Add(strFiletosave.ToLower)
                                        If EZTwain.DIB_GetFilePageCount(filecolltn.FullName) > 0 Then
                                            FileSystem.Rename(filecolltn.FullName, Path.GetTempPath & "Melranex\" & strFiletosave)
                                            ArrayToAdd.Add(strFiletosave)
                                        End If
                                    End If
                                End If
                            Next
                    End Select
                Else
                    ' Multi-page scan into a single file: the one "_tmpScan" TIFF or PDF is
                    ' renamed to the target name. The name is queued even when no temp file was
                    ' found.
                    SetFileExtension()
                    Select Case cmbFileFormat.SelectedIndex
                        '_tmpScan1.tif 
                        Case 0, 1
                            If File.Exists(Path.GetTempPath & "Melranex\_tmpScan.tif") Then
                                FileSystem.Rename(Path.GetTempPath & "Melranex\_tmpScan.tif", Path.GetTempPath & "Melranex\" & strFiletosave)
                            End If
                        Case 2
                            If File.Exists(Path.GetTempPath & "Melranex\_tmpScan.pdf") Then
                                FileSystem.Rename(Path.GetTempPath & "Melranex\_tmpScan.pdf", Path.GetTempPath & "Melranex\" & strFiletosave)
                            End If
                    End Select
                    ArrayToAdd.Add(strFiletosave)
                End If
                'Add ImageFileName in the Import String array 
                Fill_FilesInfo(ArrayToAdd)
            ElseIf chkMultiplePage.Checked = False Then
                ' Single-page scan: the one "_tmpScan" file for the chosen format is renamed to
                ' the target name.
                SetFileExtension()

                Select Case cmbFileFormat.SelectedIndex

                    '_tmpScan1.tif 
                    'rename temp file [ _tmpScan.tif] to Original Scan File[Scan.tif] or [Scan1.tif]
                    Case 0, 1
                        If File.Exists(Path.GetTempPath & "Melranex\_tmpScan.tif") Then
                            FileSystem.Rename(Path.GetTempPath & "Melranex\_tmpScan.tif", Path.GetTempPath & "Melranex\" & strFiletosave)
                        End If
                    Case 2
                        If File.Exists(Path.GetTempPath & "Melranex\_tmpScan.pdf") Then
                            FileSystem.Rename(Path.GetTempPath & "Melranex\_tmpScan.pdf", Path.GetTempPath & "Melranex\" & strFiletosave)
                        End If
                    Case 3
                        If File.Exists(Path.GetTempPath & "Melranex\_tmpScan.jpg") Then
                            FileSystem.Rename(Path.GetTempPath & "Melranex\_tmpScan.jpg", Path.GetTempPath & "Melranex\" & strFiletosave)
                        End If
                    Case 4
                        If File.Exists(Path.GetTempPath & "Melranex\_tmpScan.bmp") Then
                            FileSystem.Rename(Path.GetTempPath & "Melranex\_tmpScan.bmp", Path.GetTempPath & "Melranex\" & strFiletosave)
                        End If
                    Case 5
                        If File.Exists(Path.GetTempPath & "Melranex\_tmpScan.png") Then
                            FileSystem.Rename(Path.GetTempPath & "Melranex\_tmpScan.png", Path.GetTempPath & "Melranex\" & strFiletosave)
                        End If
                End Select
                ArrayToAdd.Add(strFiletosave)
                ' Unlike the multi-page branch, no name list is passed here. ArrayToAdd is still
                ' filled so the cleanup below has the name.
                Fill_FilesInfo(Nothing)
            End If

            Dim objFile As New clsFile
            blnScan = True 'No need to refresh the Full list in Import functionality

            ' blnScan is True only for the duration of the import call.
            clsFile.Import()
            blnScan = False
            ' blnStatusScan is not set in this handler. It is read as the outcome of the import
            ' that just ran.
            If blnStatusScan = True Then
                txtDesc.Text = ""
                txtflname.Text = ""
                cmdSave.Enabled = False
                savesticky_settings()

                pbxImagePreview.Image = Nothing
                pbxImagePreview.Size = New Size(pbxwd + 20, pbxht + 20)
                Panel1.Location = New Point(0, 30)
                pbxImagePreview.Location = New Point(3, 3)
                pbxImagePreview.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
                Panel1.AutoScroll = False
                txtPageNo.Text = "Page:        "
                disableEnablebarImage(0)
                pbxImagePreview.Refresh()
                ' Lets the cleared preview repaint before the focused-node comparison and the file
                ' cleanup.
                System.Windows.Forms.Application.DoEvents()
                If Path.GetFileName(strFullParentIDPath) = Path.GetFileName((objMain.trvExplorer.FocusedNode.Item("Path"))) Then
                    blnfillPage = True
                Else
                    blnfillPage = False
                End If

                ' After a successful import the renamed temp file is deleted. In new-file mode,
                ' every queued page file is deleted as well.
                If File.Exists(Path.GetTempPath & "Melranex\" & strFiletosave) Then
                    Kill(Path.GetTempPath & "Melranex\" & strFiletosave)
                End If
                If chkMultiplePage.Checked = True And (chkMakeNewFile.Checked = True Or chkblnkpage.Checked = True) Then
                    For index As Integer = 0 To ArrayToAdd.Count - 1
                        If File.Exists(Path.GetTempPath & "Melranex\" & ArrayToAdd(index).ToString) Then
                            Kill(Path.GetTempPath & "Melranex\" & ArrayToAdd(index).ToString)
                        End If
                    Next
                End If
            Else
                ' After a failed import, the queued files are renumbered back to temp names
                ' starting at 0. For example, {"Scan1.tif", "Scan2.tif"} become "_tmpScan0.tif"
                ' and "_tmpScan1.tif". The extension comes from the first queued name, so the list
                ' must not be empty.
                If chkMultiplePage.Checked = True And (chkMakeNewFile.Checked = True Or chkblnkpage.Checked = True) Then
                    Dim extension As String = ArrayToAdd(0).ToString.Substring(ArrayToAdd(0).ToString.ToLower.LastIndexOf(".") + 1)
                    Dim tmpimport As Integer = 0
                    For tmpimport = 0 To ArrayToAdd.Count - 1
                        Dim ImportTofilename As String = String.Format("_tmpScan{0}", tmpimport)
                        ImportTofilename = ImportTofilename & "." & extension
                        FileSystem.Rename(Path.GetTempPath & "Melranex\" & ArrayToAdd(tmpimport).ToString, Path.GetTempPath & "Melranex\" & ImportTofilename)
                    Next
                Else

                    ' Single-file failure: the scan is renamed back to "_tmpScan.<ext>" so a retry
                    ' finds it under its temp name, unless a file with that name already exists.
                    If File.Exists(Path.GetTempPath & "Melranex\" & strFiletosave) Then
                        Select Case cmbFileFormat.SelectedIndex
                            Case 0, 1

                                If File.Exists(Path.GetTempPath & "Melranex\_tmpScan.tif") = False Then
                                    FileSystem.Rename(Path.GetTempPath & "Melranex\" & strFiletosave, Path.GetTempPath & "Melranex\_tmpScan.tif")
                                End If
                            Case 2
                                If File.Exists(Path.GetTempPath & "Melranex\_tmpScan.pdf") = False Then
                                    FileSystem.Rename(Path.GetTempPath & "Melranex\" & strFiletosave, Path.GetTempPath & "Melranex\_tmpScan.pdf")
                                End If
                            Case 3
                                If File.Exists(Path.GetTempPath & "Melranex\_tmpScan.jpg") = False Then
                                    FileSystem.Rename(Path.GetTempPath & "Melranex\" & strFiletosave, Path.GetTempPath & "Melranex\_tmpScan.jpg")
                                End If
                            Case 4
                                If File.Exists(Path.GetTempPath & "Melranex\_tmpScan.Bmp") = False Then
                                    FileSystem.Rename(Path.GetTempPath & "Melranex\" & strFiletosave, Path.GetTempPath & "Melranex\_tmpScan.Bmp")
                                End If
                            Case 5
                                If File.Exists(Path.GetTempPath & "Melranex\_tmpScan.Png") = False Then
                                    FileSystem.Rename(Path.GetTempPath & "Melranex\" & strFiletosave, Path.GetTempPath & "Melranex\_tmpScan.Png")
                                End If
                        End Select
                    End If
                End If
                cmdScan.Text = "Cancel"
                cmdSave.Enabled = True
            End If

            Me.Cursor = Cursors.Default
            ' OptimizeMemory runs again in Finally, so on this path it runs twice.
            OptimizeMemory()

        Catch ex As Exception
            ' Errors are always written to the log, but shown to the user only when Show_Error is
            ' set.
            WriteLog(ex.ToString)

            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' The TWAIN source is closed before the source manager, and the manager is closed
            ' before it is unloaded.
            EnableDisableItems(0)
            System.Windows.Forms.Application.DoEvents()
            lblscan.Visible = False
            lblscan1.Visible = False
            Me.Cursor = Cursors.Default
            EZTwain.CloseSource()
            EZTwain.CloseSourceManager(Me.Handle)
            EZTwain.UnloadSourceManager()
            OptimizeMemory()
        End Try

    End Sub

    ''' <summary>
    ''' Writes each scan option to the settings XML under the key that getXml reads. Booleans are
    ''' stored as "True" or "False". If any combo has no selection, ToString throws, and the keys
    ''' after it are not written. The function returns nothing, and callers ignore its result.
    ''' </summary>
    Private Function savesticky_settings()
        Try

            editXml("scanmode", cmbScanMode.SelectedItem.ToString, False)
            editXml("scanfileformat", cmbFileFormat.SelectedItem.ToString, False)
            editXml("scanquality", cmbQuality.SelectedItem.ToString, False)
            editXml("scanpapersize", cmbPaperSize.SelectedItem.ToString, False)
            editXml("scanbright", CStr(intBrightness), False)
            ' The key must be spelled exactly as the reader expects. Renaming it here alone would
            ' lose the stored threshold.
            editXml("scanthreashold", CStr(intThreshold), False)
            editXml("scancontrast", CStr(intContrast), False)

            If blnChkDuplex = True Then
                editXml("duplexscan", "True", False)
            Else
                editXml("duplexscan", "False", False)
            End If
            If blnChkDeskew = True Then
                editXml("correctcrookedpages", "True", False)
            Else
                editXml("correctcrookedpages", "False", False)
            End If
            If blnchkSkipBlnkPg = True Then
                editXml("skipblankpages", "True", False)
            Else
                editXml("skipblankpages", "False", False)
            End If

            If chkMultiplePage.Checked = True Then
                editXml("multipagefile", "True", False)
            Else
                editXml("multipagefile", "False", False)
            End If
            If chkMakeNewFile.Checked = True Then
                editXml("makenewfile", "True", False)
            Else
                editXml("makenewfile", "False", False)
            End If
            ' The page-count spinner value is stored as text.
            editXml("noofpages", CStr(spnNoOfPages.Value), False)

            If chkScanUI.Checked = True Then
                ' The scan UI checkbox is stored under the key "WIA".
                editXml("WIA", "True", False)
            Else
                editXml("WIA", "False", False)
            End If

            If chkblnkpage.Checked Then
                editXml("blnkpgnewfile", "True", False)
            Else
                editXml("blnkpgnewfile", "False", False)
            End If

            If chkOCR.Checked = True Then
                editXml("ocrflag", "True", False)
            Else
                editXml("ocrflag", "False", False)
            End If

            ' After saving, the scan controls are reset to their idle state and the page counter
            ' to 0, and the save is marked successful.
            grpOptions.Enabled = True
            cmdScan.Text = "&Scan"
            cmdScan.Enabled = True
            BarbtnPageCount.Caption = "Total Page(s) " & 0
            EnableDisableItems(0)
            blnSavedSuccess = True
        Catch ex As Exception
            WriteLog(ex.ToString)

            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Function
    'Filling datasets
    Private Sub FillContainer(ByVal FileID As Integer, ByVal fname As String, ByVal fpath As String, ByVal filesize As Long, ByVal ParentPath As String)
        ' Adds one Container row for an imported file: its ID, name, size, the description typed
        ' in txtDesc, source path, parent path, destination strFullParentIDPath, thumbnail, page
        ' count, OCR flag and a first-version note. On any error the exception is logged and no
        ' row is added.
        Try
            Dim drNewRow As DataRow
            drNewRow = dsFile.Tables("Container").NewRow()
            'FILEID
            drNewRow(dsFile.Tables("Container").Columns("FILEID")) = FileID
            'FileName
            drNewRow(dsFile.Tables("Container").Columns("FILENAME")) = fname
            'fileSize 
            drNewRow(dsFile.Tables("Container").Columns("fileSize")) = filesize
            'fileDesc
            drNewRow(dsFile.Tables("Container").Columns("fileDesc")) = txtDesc.Text.Trim
            'sfilePath
            drNewRow(dsFile.Tables("Container").Columns("SFilepath")) = fpath
            'parentfolderpath
            drNewRow(dsFile.Tables("Container").Columns("ParentFolderPath")) = ParentPath.ToString.Trim
            'DestinationFilePath
            drNewRow(dsFile.Tables("Container").Columns("DestinationFilePath")) = strFullParentIDPath.ToString
            Dim Thumbnail() As Byte
            ' The thumbnail is built at size WT by HT. When CreateThumbnail returns Nothing, the
            ' column is set to DBNull instead.
            Thumbnail = CreateThumbnail(fpath, WT, HT, 0, 1)

            If Thumbnail IsNot Nothing Then
                drNewRow(dsFile.Tables("Container").Columns("Thumbnail")) = Thumbnail
            Else
                drNewRow(dsFile.Tables("Container").Columns("Thumbnail")) = System.DBNull.Value
            End If

            ' The page count is only filled for ".pdf" files. All other extensions get DBNull.
            If Path.GetExtension(fpath) = ".pdf" Then
                drNewRow(dsFile.Tables("Container").Columns("PageCount")) = EZTwain.DIB_GetFilePageCount(fpath)
            Else
                drNewRow(dsFile.Tables("Container").Columns("PageCount")) = System.DBNull.Value
            End If


            If chkOCR.Checked = True Then
                drNewRow(dsFile.Tables("Container").Columns("OCR_FLAG")) = 1
            Else
                drNewRow(dsFile.Tables("Container").Columns("OCR_FLAG")) = 0
            End If
            'Describing the version info
            drNewRow(dsFile.Tables("Container").Columns("versionnote")) = "Original File"

            'Add new Row in dtContainer Table.
            dsFile.Tables("Container").Rows.Add(drNewRow)

        Catch ex As Exception
            WriteLog(ex.ToString)

            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    'Filling profile details dataset
    Private Sub FillProfile(ByVal propertyid As String, ByVal propval As String)
        ' Adds one FileProfile row for each property value. The profile ID comes from the shared
        ' strPFID, so all rows added in one save share the same profile ID.
        Try
            Dim drNewRowprofile As DataRow
            drNewRowprofile = dsFile.Tables("FileProfile").NewRow()
            'PROFILEID
            drNewRowprofile(dsFile.Tables("FileProfile").Columns("profileid")) = strPFID
            'PROPERTYID
            drNewRowprofile(dsFile.Tables("FileProfile").Columns("PropertyId")) = propertyid
            'PROPERTYVALUE
            drNewRowprofile(dsFile.Tables("FileProfile").Columns("PropertyValue")) = propval

            dsFile.Tables("FileProfile").Rows.Add(drNewRowprofile)
        Catch ex As Exception
            WriteLog(ex.ToString)

            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region
End Class
End Namespace
