' Drives TWAIN scanning through the shared oGdPictureImaging object. Each acquired page is written
' to the scan folder as a numbered temp file, and acquisition repeats until the user finishes,
' cancels, or acquisition fails. The Scan button handler checks that a settings profile is chosen.
' On the first click it wipes the scan folder and the Master, Child and Changes tables, then runs
' the simple or batch routine. Later clicks append pages and log a Scan More row. Helper methods
' define the table layouts and rebuild ADR templates from database bytes, keeping their IDs in
' arrAdrTmplt so ClearADRTemplates can delete them; every method logs its exceptions and shows
' them only when show_error is set.
Option Explicit On
Imports GalbeRio.ModMain
Imports DevExpress.XtraEditors
Namespace ZenvaVan
Partial Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm



    ''' <summary>
    ''' Acquires pages one at a time in a loop and saves each as its own file, named from
    ''' strfilename with {0} replaced by the running page number. cmbFileFormat decides the transfer
    ''' mode and the save call. Indexes 0 and 1 give TIFF with CCITT4 or LZW, and index 2 gives TIFF
    ''' with compression chosen per page. Indexes 3 to 5 give JPEG, BMP or PNG with multi transfer
    ''' off.
    ''' </summary>
    Private Sub scan()
        Dim iresponse As Integer
        Try
            ' Only indexes 0 and 1 also open multipage TIFF writing. Index 2 turns on multi
            ' transfer alone.
            If cmbFileFormat.SelectedIndex = 0 OrElse cmbFileFormat.SelectedIndex = 1 Then
                oGdPictureImaging.TwainSetMultiTransfer(True)
                oGdPictureImaging.TiffOpenMultiPageForWrite(True)
                strfilename = "_tmpScan{0}.tif"
            ElseIf cmbFileFormat.SelectedIndex = 2 Then
                oGdPictureImaging.TwainSetMultiTransfer(True)
                strfilename = "_tmpScan{0}.tif"
            ElseIf cmbFileFormat.SelectedIndex = 3 Then
                strfilename = "_tmpScan{0}.jpg"
                oGdPictureImaging.TwainSetMultiTransfer(False)
            ElseIf cmbFileFormat.SelectedIndex = 4 Then
                strfilename = "_tmpScan{0}.bmp"
                oGdPictureImaging.TwainSetMultiTransfer(False)
            ElseIf cmbFileFormat.SelectedIndex = 5 Then
                strfilename = "_tmpscan{0}.png"
                oGdPictureImaging.TwainSetMultiTransfer(False)
            End If

            ' If the default source cannot be opened, nothing is scanned and the method returns
            ' without a message.
            If oGdPictureImaging.TwainOpenDefaultSource(Me.Handle) = True Then
                oGdPictureImaging.TwainSetHideUI(True)
                ' One image per pass. The loop repeats while blnresponse is True, and every branch
                ' below sets it, except the one for skipped blank pages.
                Do
                    m_imageid = oGdPictureImaging.TwainAcquireToGdPictureImage(Me.Handle)
                    If m_imageid <> 0 Then
                        Call ScanPref(m_imageid)
                        ' When chkSkpBlnkPg is checked, the page is neither counted nor saved and
                        ' no dialog appears. The image is still released, and the loop condition
                        ' uses whatever blnresponse already held.
                        If chkSkpBlnkPg.Checked = False Then
                            ' Reverse-side pages are counted in iRvrsPgCnt and front pages in
                            ' ipagecnt, but files are numbered by their sum. For example, ipagecnt
                            ' 3 and iRvrsPgCnt 2 give _tmpScan5.tif.
                            If ireverse = 1 Then
                                iRvrsPgCnt = iRvrsPgCnt + 1
                            Else
                                ipagecnt = ipagecnt + 1
                            End If
                            Dim strPgFileName As String
                            strPgFileName = String.Format(strfilename, ipagecnt + iRvrsPgCnt)
                            ' icompression records the TIFF compression used: 1 for CCITT4, 0 for
                            ' LZW, 2 for JPEG. JPEG, BMP and PNG saves leave it at its previous
                            ' value.
                            If cmbFileFormat.SelectedIndex = 0 Then
                                oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName + strPgFileName, GdPicture.TiffCompression.TiffCompressionCCITT4)
                                icompression = 1
                            ElseIf cmbFileFormat.SelectedIndex = 1 Then
                                oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName + strPgFileName, GdPicture.TiffCompression.TiffCompressionLZW)
                                icompression = 0
                            ElseIf cmbFileFormat.SelectedIndex = 2 Then
                                ' CCITT4 is a 1-bit compression, so it is used only for bitonal
                                ' pages. Colour and greyscale pages go into the TIFF with JPEG
                                ' compression.
                                If (oGdPictureImaging.IsBitonal(m_imageid)) Then
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName + strPgFileName, GdPicture.TiffCompression.TiffCompressionCCITT4)
                                    icompression = 1
                                Else
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName + strPgFileName, GdPicture.TiffCompression.TiffCompressionJPEG)
                                    icompression = 2
                                End If
                            ElseIf cmbFileFormat.SelectedIndex = 3 Then
                                oGdPictureImaging.SaveAsJPEG(m_imageid, strScanFolderName + strPgFileName)
                            ElseIf cmbFileFormat.SelectedIndex = 4 Then
                                oGdPictureImaging.SaveAsBMP(m_imageid, strScanFolderName + strPgFileName)
                            ElseIf cmbFileFormat.SelectedIndex = 5 Then
                                oGdPictureImaging.SaveAsPNG(m_imageid, strScanFolderName + strPgFileName)
                            End If
                            ' Under the TWAIN state model, a state above 5 means the source still
                            ' holds a pending transfer. The loop then goes straight on to the next
                            ' page without asking.
                            If oGdPictureImaging.TwainGetState <= 5 Then 'Check whether you cancel the dialog box and hit the scannersoftware, Else No need to show the popup
                                Dim frm As New frmdialogscan(ireverse, blndonescanning)
                                If frm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                                    ' The three flags are tested in order, so a later true flag
                                    ' wins: done beats reverse, and reverse beats scan more. If OK
                                    ' comes back with none set, iresponse keeps its value from the
                                    ' previous pass, or 0 on the first. With 0, the loop continues
                                    ' as a scan-more.
                                    If frm.blnscanmore = True Then
                                        iresponse = 1 'another scan
                                    End If
                                    If frm.blnreverseside = True Then
                                        iresponse = 2 'reverse
                                    End If
                                    If frm.blndonescanning = True Then
                                        iresponse = 3
                                    End If
                                Else
                                    ' Cancelling or closing the dialog ends scanning.
                                    iresponse = 3
                                End If
                                frm.Dispose()
                                If iresponse <> 3 Then
                                    blnresponse = True
                                    ' Choosing the reverse side sets ireverse to 1. Any other
                                    ' continuation sets it to 2 when it was 0 or 1, and to 0 when
                                    ' it was 2. For example, 0 becomes 2 after one scan-more, then
                                    ' 0 after another.
                                    If iresponse = 2 Then
                                        ireverse = 1
                                    Else
                                        If ireverse <= 1 Then
                                            ireverse = 2
                                        Else
                                            ireverse = 0
                                        End If
                                    End If
                                    ' The source is reopened before every further acquisition.
                                    ' With chkScanUI unchecked, the four setting helpers run first
                                    ' and the scanner's own interface stays hidden.
                                    If oGdPictureImaging.TwainOpenDefaultSource(Me.Handle) = True Then
                                        If chkScanUI.Checked = False Then
                                            Call setBrit_cont_thresh()
                                            Call setpapersize()
                                            Call setresolution()
                                            Call setscanmode()

                                        End If
                                        If (chkScanUI.Checked = True) Then
                                            oGdPictureImaging.TwainSetHideUI(False)
                                        Else
                                            oGdPictureImaging.TwainSetHideUI(True)
                                        End If
                                        ' Multi transfer is switched on here for every
                                        ' continuation, whatever format was chosen at the top.
                                        oGdPictureImaging.TwainSetMultiTransfer(True)
                                        ' Auto feed and auto scan are enabled only when the source
                                        ' reports a feeder that is loaded. In every other case
                                        ' both are turned off.
                                        If (oGdPictureImaging.TwainHasFeeder()) Then
                                            If (oGdPictureImaging.TwainIsFeederLoaded()) Then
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
                                        ' If the source cannot be reopened, message A35 is shown
                                        ' and the loop ends.
                                        XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        blnresponse = False
                                    End If
                                Else
                                    blnresponse = False
                                End If
                            Else
                                blnresponse = True
                            End If
                        End If
                        ' Each acquired image is released after the pass, whether or not it was
                        ' saved, so image IDs do not build up in the imaging object.
                        oGdPictureImaging.ReleaseGdPictureImage(m_imageid)
                    Else
                        ' An image ID of 0 means acquisition failed. The loop ends after the
                        ' message.
                        XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnresponse = False
                    End If
                Loop While blnresponse = True
            End If

        Catch ex As Exception
            ' Exceptions end the scan. They are always logged, and shown only when show_error is
            ' True.
            Call WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reloads dsscan from Scannerxml_0.xml in the scan folder, then replaces the Scanner_sample
    ''' folder with Scanner_sample1. The serializer is built from dsscan's current type, so dsscan
    ''' must already exist. The old folder is deleted first because Directory.Move fails when the
    ''' destination exists.
    ''' </summary>
    Private Sub loaddata_temp()
        Try
            Dim objReader As System.IO.StreamReader
            Dim strXmlPath As String = strScanFolderName + "Scannerxml_0.xml"
            Dim objSerializer As New System.Xml.Serialization.XmlSerializer(dsscan.GetType())
            objReader = New System.IO.StreamReader(strXmlPath)
            dsscan = CType(objSerializer.Deserialize(objReader), DataSet)
            ' The reader is closed before the folder below is deleted.
            objReader.Close()
            ' dscounter goes back to 0 to match the reloaded file.
            dscounter = 0
            dvScan.ViewExpandAll()
            If System.IO.Directory.Exists(strScanFolderName + "\Scanner_sample") Then
                System.IO.Directory.Delete(strScanFolderName + "\Scanner_sample", True)
            End If
            System.IO.Directory.Move(strScanFolderName + "\Scanner_sample1", strScanFolderName + "\Scanner_sample")
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The button caption acts as the mode switch. "&amp;Scan" starts a fresh session that clears
    ''' everything, and any other caption (set to "Scan &amp;More" after the first run) appends to
    ''' the current one.
    ''' </summary>
    Private Sub btnScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScan.Click
        Try
            blnscanProf = False
            ' Collapses the advanced options panel and resets both option button captions before
            ' scanning.
            If grpAdvancedOptions.Visible = True Then
                grpAdvancedOptions.Visible = False
                btnOptBatch.Text = "&Other Options >>"
                btnsimopt.Text = "&Other Options >>"
                blnshow = False
            End If
            ' rdgScanner index 0 is simple mode and uses lkpSimScanSettings; any other index uses
            ' the batch lookup. A value of "-1" or Nothing means no profile is chosen, so message
            ' A282 is shown and nothing else happens, apart from the Finally block.
            If rdgScanner.SelectedIndex = 0 Then
                If lkpSimScanSettings.EditValue = "-1" OrElse lkpSimScanSettings.EditValue Is Nothing Then
                    XtraMessageBox.Show(Message("A282"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            ElseIf lkpBatScanSettings.EditValue = "-1" OrElse lkpBatScanSettings.EditValue = Nothing Then
                XtraMessageBox.Show(Message("A282"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            dvScan.SetReadOnly = False
            If btnScan.Text = "&Scan" Then
                ' In batch mode, any cmbBatFileFormat index above 2 is rejected with message A238
                ' before anything is cleared.
                If cmbBatFileFormat.SelectedIndex > 2 And rdgScanner.SelectedIndex = 1 Then
                    XtraMessageBox.Show(Message("A238"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' A fresh session empties all three tables and resets the undo, dataset, page,
                ' document and change-ID counters, plus the viewer's counters. It then recreates
                ' the scan folder empty, which deletes earlier temp pages and XML snapshots.
                dsscan.Tables("Child").Rows.Clear()
                dsscan.Tables("Master").Rows.Clear()
                dtChanges.Rows.Clear()
                iundocntr = 0
                dscounter = 0
                ipagecnt = 0
                iDocucnt = 0
                pkChangeid = 0
                blnsetflnm = False
                dvScan.ResetDocCounter(0)
                dvScan.ResetPageCounter(0)
                tbstBlbkPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                If System.IO.Directory.Exists(strScanFolderName) Then
                    System.IO.Directory.Delete(strScanFolderName, True)
                End If
                System.IO.Directory.CreateDirectory(strScanFolderName)
                Call Enable_DisableAll(0)
                ' Viewer setup and data binding are gated by blnsetdvscan, so they are skipped
                ' when it is already True.
                If blnsetdvscan = False Then
                    Call Setdvscan()
                    dvScan.Databind(dsscan, True)
                End If
                blnscanstart = True
                If rdgScanner.SelectedIndex = 0 Then
                    Call SimpleScan()
                    If dsscan.Tables("Child").Rows.Count > 0 Then
                        btnSimImport.Enabled = True
                        btnSimImport.Focus()
                    End If
                Else
                    Call BatchScan()
                    If dsscan.Tables("Child").Rows.Count > 0 Then
                        btnFileDocs.Enabled = True
                        btnFileDocs.Focus()
                    End If
                End If
                ' dscounter is reset to 0 before the dataset is serialised after a fresh scan.
                dscounter = 0
                Call SerialiseDataset()
                ' After the captions change, the next click takes the Scan More branch, and Close
                ' becomes Cancel.
                btnScan.Text = "Scan &More"
                btnClose.Text = "&Cancel"
            Else
                If cmbBatFileFormat.SelectedIndex > 2 And rdgScanner.SelectedIndex = 1 Then
                    XtraMessageBox.Show(Message("A238"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If rdgScanner.SelectedIndex = 0 Then
                    Call SimpleScan_scanmore()
                    If dsscan.Tables("Child").Rows.Count > 0 Then
                        btnSimImport.Enabled = True
                        btnSimImport.Focus()
                    End If
                Else
                    Call BatchScan_scanmore()
                    If dsscan.Tables("Child").Rows.Count > 0 Then
                        btnFileDocs.Enabled = True
                        btnFileDocs.Focus()
                    End If
                End If
                ' Each Scan More click logs one Changes row, filled by column position in
                ' createChangesTable's order. PKID is pkChangeid plus one, so pkChangeid 4 gives
                ' PKID 5 and leaves pkChangeid at 5. DSname uses the current dscounter, e.g.
                ' "Scannerxml_2.xml".
                Dim drChange As DataRow = dtChanges.NewRow()
                drChange(0) = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                drChange(1) = ActionId.ScanMore
                drChange(2) = 0
                drChange(3) = "Scannerxml_" & dscounter & ".xml"
                drChange(4) = 0
                drChange(5) = strCurrentfilename
                drChange(6) = iCurrtentPageID
                drChange("Action Name") = "Scan More.."
                dtChanges.Rows.Add(drChange)
                Call SerialiseDataset()
            End If
            ' Both combos are checked whatever the mode, so an index above 2 in either one
            ' disables Scan after this click and no Scan More can follow.
            If cmbFileFormat.SelectedIndex > 2 OrElse cmbBatFileFormat.SelectedIndex > 2 Then
                btnScan.Enabled = False
            End If
            If dsscan.Tables("Child").Rows.Count > 0 Then
                Call enable_disable_Ribbon(0)
            End If
            Call enable_Disable_Import(0)
            Call enable_Disable_Import(1)
            ' blnscanProf is cleared at the start and set back to True only when a click reaches
            ' this point. Validation exits and exceptions leave it False.
            blnscanProf = True
            Call Update_Dataview_LkpUNDO()
            Call OptimizeMemory()
            ' Forces a full garbage collection after OptimizeMemory.
            GC.Collect()
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Finally also runs after Exit Sub, so the viewer jumps to the first document on every
            ' click, including ones rejected by validation.
            dvScan.MoveDocumentPosition(CustomLayoutControl.DVViewer.MoveTo.First)
        End Try
    End Sub

    ''' <summary>
    ''' Master holds one row per document, keyed by DocId, with a Double OrderId. Calling this a
    ''' second time on the same dtMaster raises a duplicate-column exception, which is logged.
    ''' </summary>
    Private Sub createMasterTable()
        Try
            dtMaster.Columns.Add("DocId", System.Type.GetType("System.Int32"))
            dtMaster.Columns.Add("DocName", System.Type.GetType("System.String"))
            dtMaster.Columns.Add("OrderId", System.Type.GetType("System.Double"))
            dtMaster.TableName = "Master"
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Child holds one row per page, with DocId linking it to Master and the page bytes in img.
    ''' </summary>
    Private Sub createChildTable()
        Try
            dtChild.Columns.Add("PageId", System.Type.GetType("System.Int32"))
            dtChild.Columns.Add("DocId", System.Type.GetType("System.Int32"))
            dtChild.Columns.Add("OrderId", System.Type.GetType("System.Double"))
            dtChild.Columns.Add("FileName", System.Type.GetType("System.String"))
            dtChild.Columns.Add("img", GetType(Byte()))
            dtChild.TableName = "Child"
            Dim dcKey(1) As DataColumn
            dcKey(0) = dtChild.Columns(0)
            ' PageId becomes the primary key, so adding a second row with an existing PageId
            ' throws.
            dtChild.PrimaryKey = dcKey
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Column order matters because btnScan_Click fills columns 0 to 6 by position and only "Action
    ''' Name" by name.
    ''' </summary>
    Private Sub createChangesTable()
        Try
            dtChanges.Columns.Add("PKID", System.Type.GetType("System.Int32"))
            dtChanges.Columns.Add("ActionId", System.Type.GetType("System.Int32"))
            dtChanges.Columns.Add("ViewMode", System.Type.GetType("System.Int32"))
            dtChanges.Columns.Add("DSname", System.Type.GetType("System.String"))
            dtChanges.Columns.Add("UndoFlag", System.Type.GetType("System.Int32"))
            dtChanges.Columns.Add("Current_Pagename", System.Type.GetType("System.String"))
            dtChanges.Columns.Add("Pageid", System.Type.GetType("System.Int32"))
            dtChanges.Columns.Add("Action Name", System.Type.GetType("System.String"))
            dtChanges.TableName = "Changes"
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new "Properties" table each call, with five string columns and an Int32 DOCID. If
    ''' an exception is caught, the function returns Nothing.
    ''' </summary>
    Private Function createProfileTable() As DataTable
        Try
            Dim dcProfile() As DataColumn
            Dim dtProfile As New DataTable("Properties")
            ReDim dcProfile(5)
            dcProfile(0) = New DataColumn("PROPERTYID", System.Type.GetType("System.String"))
            dcProfile(1) = New DataColumn("PROPERTYNAME", System.Type.GetType("System.String"))
            dcProfile(2) = New DataColumn("REQUIREDFIELD", System.Type.GetType("System.String"))
            dcProfile(3) = New DataColumn("DEFAULTVALUE", System.Type.GetType("System.String"))
            dcProfile(4) = New DataColumn("DATATYPE", System.Type.GetType("System.String"))
            dcProfile(5) = New DataColumn("DOCID", System.Type.GetType("System.Int32"))
            dtProfile.Columns.AddRange(dcProfile)
            createProfileTable = dtProfile
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds a new "FileDetails" table each call, with string columns and an Int32 DOCID. If an
    ''' exception is caught, the function returns Nothing.
    ''' </summary>
    Private Function createFileDetTable() As DataTable
        Try
            Dim dcFileDet() As DataColumn
            Dim dtFileDet As New DataTable("FileDetails")
            ReDim dcFileDet(7)
            dcFileDet(0) = New DataColumn("FOLDERPATH", System.Type.GetType("System.String"))
            dcFileDet(1) = New DataColumn("SECTION", System.Type.GetType("System.String"))
            dcFileDet(2) = New DataColumn("DESC", System.Type.GetType("System.String"))
            dcFileDet(3) = New DataColumn("NAME", System.Type.GetType("System.String"))
            dcFileDet(4) = New DataColumn("PROFILEID", System.Type.GetType("System.String"))
            dcFileDet(5) = New DataColumn("DOCID", System.Type.GetType("System.Int32"))
            dcFileDet(6) = New DataColumn("FILENAMEPATH", System.Type.GetType("System.String"))
            dtFileDet.Columns.AddRange(dcFileDet)
            createFileDetTable = dtFileDet
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Walks every Child row before clearing the ADR templates. If a row's img is DBNull, the cast
    ''' to Byte() throws and ClearADRTemplates is skipped, but OptimizeMemory still runs in Finally.
    ''' </summary>
    Private Function DisposeImgs() As Object
        Try
            For Each drImg As DataRow In dsscan.Tables("Child").Rows
                Dim objImg As Object = CType(drImg("img"), Byte())
                objImg = Nothing
            Next
            Call ClearADRTemplates()
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            Call OptimizeMemory()
        End Try
    End Function

    ''' <summary>
    ''' Deletes every template whose ID is held in arrAdrTmplt, converting each with CInt, then
    ''' empties the list. If a delete throws partway through, the list is not cleared and keeps
    ''' every ID.
    ''' </summary>
    Private Function ClearADRTemplates() As Object
        Dim i As Integer
        Try
            If arrAdrTmplt.Count > 0 Then
                For i = 0 To arrAdrTmplt.Count - 1
                    oGdPictureImaging.ADRDeleteTemplate(CInt(arrAdrTmplt(i)))
                Next
                arrAdrTmplt.Clear()
            End If
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the ADR templates. It deletes existing templates and every file in
    ''' strAdrFoldername, then creates one template per dtADR row whose ADRID appears in
    ''' strFlSepOption. Entries are comma-separated, and only the text before the first '&lt;' is
    ''' used, so "7&lt;abc" selects ADRID "7". The result is True once any template is created, and
    ''' False if none match or one fails.
    ''' </summary>
    Private Function SetAdrtemplate() As Boolean
        Dim arrFlSep() As String
        Dim iTemplateID As Integer
        Dim dirAdr As System.IO.DirectoryInfo
        Dim arrFiles() As System.IO.FileInfo
        Dim flAdr As System.IO.FileInfo
        Dim strSep As String
        Dim objRows As Object
        Dim bytAdr() As Byte
        Dim strAdrPath, strAdrName As String
        Dim drAdr As DataRow
        Try
            Call ClearADRTemplates()
            dirAdr = New System.IO.DirectoryInfo(strAdrFoldername)
            arrFiles = dirAdr.GetFiles()
            For Each flAdr In arrFiles
                flAdr.Delete()
            Next
            arrFlSep = strFlSepOption.Split(","c)
            For Each strSep In arrFlSep
                Dim arrAdr() As String
                If strSep <> "" Then
                    arrAdr = strSep.Split("<"c)
                    ' Matches on the string form of ADRID, so numeric IDs compare as text.
                    objRows = From dr In dtADR.AsEnumerable() Where dr("ADRID").ToString = arrAdr(0) Select dr
                    For Each drAdr In objRows
                        strAdrPath = strAdrFoldername
                        strAdrName = CStr(drAdr("ADRName"))
                        ' The file bytes are fetched by ADRID, not by row. Two rows sharing an
                        ' ADRID therefore write the same bytes under their own ADRName. Single
                        ' quotes in the ID are doubled so the ID stays inside the SQL string
                        ' literal.
                        bytAdr = CType(objDB.cmdExecuteScalar("Select ADRFile from ADR where ADRID='" & arrAdr(0).Replace("'", "''") & "'", False), Byte())
                        strAdrPath = strAdrPath & "\" & strAdrName
                        System.IO.File.WriteAllBytes(strAdrPath, bytAdr)
                        ' A template ID of 0 means creation failed. The error code from GetStat is
                        ' shown, and the method returns False at once, keeping the IDs already
                        ' added.
                        iTemplateID = oGdPictureImaging.ADRCreateTemplateFromFile(strAdrPath)
                        If iTemplateID = 0 Then
                            XtraMessageBox.Show("Can't create Template from ADR-" & strAdrName & "Error number: " & CStr(CInt(oGdPictureImaging.GetStat())), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        arrAdrTmplt.Add(iTemplateID)
                        SetAdrtemplate = True
                    Next
                End If
            Next
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
End Class
End Namespace
