' Turns the pages held in the scan session's Master (document) and Child (page) tables into one
' output file per document, then either imports those files into their destination folders or, in
' append mode, merges the pages into the existing file at strfladrs. The three import buttons
' share one Click handler, and the sender decides the scope: simple import, batch import of every
' document, or batch import of only the selected documents. The files are written through the
' GdPicture imaging object and land in strScanFolderName under the name taken from the profile's
' FileDetails rows. After a successful import the handler updates the file-name counters and
' either resets the whole scan session or removes only the imported documents. The blnImportstart
' flag and the Finally block keep the handler from re-entering and restore its shared state on
' every exit.
Imports GdPicture
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.IO
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing.Imaging ' for the ImageFormat object
Imports System.Drawing


Imports Microsoft.Win32
Imports System.CodeDom
Imports DocsVaultApp.DocsVaultApp
Imports System.Collections.Generic

Imports System.Data.SqlClient

Imports docsvault
Imports DocsVaultApp
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Button Events"
#Region "btnImport"
    ''' <summary>
    ''' Reads and changes a great deal of form-level state: the scan tables in dsscan, the profile
    ''' tables of PropProfSim or profpropbat, the flags blnApndFlg, blnScan, blnscanProf and
    ''' blnStatusScan, and the counters iflnmcntr, iDocucnt and ipagecnt. Any change to the order of
    ''' steps below must keep these in step with the viewer dvScan.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSimImport.Click, btnBatImportSel.Click, btnBatImport.Click
        Dim j As Integer
        ' ColSmaster ends up holding rows from the Child table and ColCmaster rows from the Master
        ' table. Each sender branch below assigns them before the per-document loop reads them.
        Dim ColSmaster, ColCmaster As EnumerableRowCollection
        ' newPDFDoc keeps the handle from PdfNewPdf for the whole page loop of one document, and
        ' the finishing block after labell uses it. newTiffDoc holds the first page image, which
        ' becomes the multipage TIFF.
        Dim newPDFDoc As Integer
        Dim newTiffDoc As Integer
        ' Collects the DocIDs in scope. The same list feeds ChkParameters, the selected-document
        ' filters, fillproperty and fillcontainer.
        Dim al As ArrayList = New ArrayList()
        Try
            ' Re-entry guard. The flag is set here and cleared only in Finally, so a click that
            ' arrives while an import is still in progress does nothing.
            If blnImportstart = False Then
                blnImportstart = True
                WaitCursor()
                ' The OCR append code starts at -1. Only the append path sets it to 0, 1 or 8, and
                ' Finally puts it back to -1.
                iScan_OCR_apnd = -1
                dvScan.DeleteAllEmptyDocument()
                ' AcceptChanges takes any rows in the Deleted state out of the tables. The LINQ
                ' queries below read fields of every row, and reading a deleted row's fields would
                ' throw.
                dtMaster.AcceptChanges()
                dtChild.AcceptChanges()
                dsscan.Tables("Child").AcceptChanges()
                dsscan.Tables("Master").AcceptChanges()

                Dim property_format As Integer
                Dim file_name As String
                Dim SimProfProperty, SimProfFile As DataTable
                Dim sCreator As String
                ' Index 0 is the simple-scan mode, which uses the simple-scan controls and
                ' PropProfSim. Any other index uses the batch controls and profpropbat.
                If rdgScanner.SelectedIndex = 0 Then
                    property_format = cmbFileFormat.SelectedIndex
                    file_name = txtSimFlNm.Text
                    SimProfFile = PropProfSim.dsFl_Prof.Tables("FileDetails")
                    SimProfProperty = PropProfSim.dsFl_Prof.Tables("Properties")
                Else
                    property_format = cmbBatFileFormat.SelectedIndex
                    SimProfFile = profpropbat.dsFl_Prof.Tables("FileDetails")
                    SimProfProperty = profpropbat.dsFl_Prof.Tables("Properties")
                End If
                Dim oCompression As TiffCompression
                ' CCITT Group 4 is a bilevel (black and white) compression, and it is used only
                ' for format index 0. Every other format index gets LZW. The choice matters only
                ' when a new multipage TIFF is started below.
                If property_format = 0 Then
                    oCompression = TiffCompression.TiffCompressionCCITT4
                Else
                    oCompression = TiffCompression.TiffCompressionLZW
                End If
                Dim strflnm As String = Nothing
                Dim strfile As String
                Dim iDocImg, iTifImg, iNewdoc, Internewdoc, Intnewdoc As Integer
                ' A new import takes the extension from getExtension. Append mode reuses the
                ' lower-cased extension of the existing file, so the new pages are written in that
                ' file's format. The branches below compare ext against lower-case literals.
                If blnApndFlg = False Then
                    ext = getExtension()
                Else
                    ext = System.IO.Path.GetExtension(strfladrs).ToLower
                End If
                If sender Is btnSimImport Then
                    If tbtnPageView.Checked = True Then
                        tbtnPageView.Checked = False
                        tbtnThumbnail.Checked = True
                    End If
                    ' This string sort gives "1.10" before "1.2". Page order inside a document
                    ' does not depend on it, because the query at the top of the document loop
                    ' sorts again by integer DOC_id.
                    ColSmaster = (From s_rows In dsscan.Tables("Child") Select s_rows Order By s_rows("PARENT_DOC_ID").ToString + "." + s_rows("DOC_ID").ToString) 'Simple scanning
                    ColCmaster = dsscan.Tables("Master").AsEnumerable() ' select parent id from all rows
                    ' Every distinct DocID in the Master table counts as in scope for a simple
                    ' import. The For Each converts each Object value to Integer.
                    Dim colSimDocIds As Object = (From r_rows In dsscan.Tables("Master") Select DocID = r_rows("DocID") Distinct) ' select distinct doc id 
                    For Each idoc As Integer In colSimDocIds
                        al.Add(idoc)
                    Next
                    ' A simple import skips the parameter check in append mode. Both batch modes
                    ' always run it.
                    If blnApndFlg = False Then
                        If Not ChkParameters(sender, al) Then
                            ' Exit Sub inside the Try still runs the Finally block, so the guard
                            ' flag, the cursor and the OCR code are all restored.
                            Exit Sub
                        End If
                    End If
                ElseIf sender Is btnBatImport Then
                    ColSmaster = dsscan.Tables("Child").AsEnumerable()
                    ColCmaster = dsscan.Tables("Master").AsEnumerable()
                    Dim colBatDocIds As Object = (From r_rows In dsscan.Tables("Master") Select DocID = r_rows("DocID") Distinct) ' select distinct doc id 
                    For Each idoc As Integer In colBatDocIds
                        al.Add(idoc)
                    Next
                    If Not ChkParameters(sender, al) Then
                        Exit Sub
                    End If
                ElseIf sender Is btnBatImportSel Then
                    Dim SelList As ArrayList = New ArrayList()
                    ' Each entry is a DataRow whose DocId column identifies a selected document.
                    SelList = dvScan.GetSelectedDocInfo
                    If SelList.Count > 0 Then
                        For Each selrow As DataRow In SelList
                            al.Add(selrow("DocId"))
                        Next
                        If Not ChkParameters(sender, al) Then
                            Exit Sub
                        End If
                        ' Limits both the page rows and the document rows to the selected DocIDs.
                        ColSmaster = From c_rows In dsscan.Tables("Child") Where al.Contains(c_rows("PARENT_DOC_ID")) Select c_rows
                        ColCmaster = From c_rows In dsscan.Tables("Master") Where al.Contains(c_rows("DocID")) Select c_rows
                    Else
                        ' Nothing is selected: the handler shows the message, returns focus to the
                        ' document grid and exits.
                        XtraMessageBox.Show(Message("A302"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        dvScan.Focus()
                        Exit Sub
                    End If
                End If

                ' Each Master row yields one output file. Its pages come from ColSmaster, matched
                ' on Parent_Doc_ID.
                For Each row As DataRow In ColCmaster
                    Dim icnt As Integer = 0
                    Dim DocID As Integer = CInt(row("DocID"))
                    ' Sorting by the integer value puts DOC_ids 2, 10 and 1 in the page order 1,
                    ' 2, 10.
                    Dim ColBChild As EnumerableRowCollection = From s_rows In ColSmaster Where s_rows("Parent_Doc_ID") = DocID Select s_rows Order By CInt(s_rows("DOC_id"))

                    ' The document's FileDetails rows give the output name NAME plus ext, which is
                    ' written back into FILENAMEPATH. With several matching rows, strflnm keeps
                    ' the last one. With none, it keeps the previous document's value.
                    Dim batchtable As Object = From row_profile In SimProfFile Where row_profile("PARENT_DOC_ID") = DocID Select row_profile
                    For Each mDoc As DataRow In batchtable
                        If sender Is btnSimImport Then
                            strflnm = mDoc("NAME") & ext
                        Else
                            strflnm = mDoc("NAME") & ext
                        End If
                        mDoc("FILENAMEPATH") = strflnm
                        ' Commits the new FILENAMEPATH. The append path later builds the generated
                        ' file's path from the first row's FILENAMEPATH.
                        SimProfFile.AcceptChanges()
                    Next
                    For Each row1 As DataRow In ColBChild
                        strfile = row1("Filename")
                        ' PDF: the first page creates the file at strScanFolderName + strflnm.
                        ' Every page image is then added to it. icnt counts the pages so far and
                        ' later bounds the loop that places the images on pages.
                        If ext = ".pdf" Then
                            icnt += 1
                            If icnt = 1 Then
                                newPDFDoc = oGdPictureImaging.PdfNewPdf(strScanFolderName + strflnm, "", "", "", "", "Docsvault")
                            End If
                            ' Multipage TIFF writing is switched off for PDF output and switched
                            ' on in the TIFF branch.
                            oGdPictureImaging.TiffOpenMultiPageForWrite(False)
                            iDocImg = oGdPictureImaging.CreateGdPictureImageFromFile(strfile)
                            ' A zero handle means the page image failed to load. That page is not
                            ' added, but the release below still runs.
                            If Not (iDocImg = 0) Then
                                ' PdfAddImageFromGdPictureImage returns the image number inside
                                ' the PDF, or 0 on failure. A failure releases the image and jumps
                                ' to labell, so the PDF is still finished with the images added so
                                ' far.
                                Dim iPDFPage As Integer = oGdPictureImaging.PdfAddImageFromGdPictureImage(newPDFDoc, iDocImg)
                                If iPDFPage = 0 Then
                                    oGdPictureImaging.ReleaseGdPictureImage(iDocImg)
                                    GoTo labell
                                End If
                            End If
                            oGdPictureImaging.ReleaseGdPictureImage(iDocImg)

                        ElseIf ext = ".tif" Then
                            icnt += 1
                            ' New TIFF: the first page's image handle becomes newTiffDoc and is
                            ' saved as a new multipage file with oCompression. Later pages are
                            ' added to it and released at once. The first handle stays open until
                            ' the finishing block closes it.
                            If blnApndFlg = False Then
                                oGdPictureImaging.TiffOpenMultiPageForWrite(True)
                                iTifImg = oGdPictureImaging.CreateGdPictureImageFromFile(strfile)
                                If Not (iTifImg = 0) Then
                                    If icnt = 1 Then
                                        newTiffDoc = iTifImg
                                        oGdPictureImaging.TiffSaveAsMultiPageFile(newTiffDoc, (strScanFolderName + strflnm), oCompression)
                                    Else
                                        oGdPictureImaging.TiffAddToMultiPageFile(newTiffDoc, iTifImg)
                                        oGdPictureImaging.ReleaseGdPictureImage(iTifImg)
                                    End If
                                Else
                                    ' A page that cannot be loaded shows message A303, and the
                                    ' loop goes on with the next page.
                                    XtraMessageBox.Show(Message("A303"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            Else
                                ' Append mode: the first page opens the existing file at strfladrs
                                ' as a multipage image. Each scanned page is then appended to it
                                ' in memory and written back in the finishing block.
                                If icnt = 1 Then
                                    newTiffDoc = oGdPictureImaging.TiffCreateMultiPageFromFile(strfladrs)
                                End If
                                If Not (newTiffDoc = 0) Then
                                    iTifImg = oGdPictureImaging.CreateGdPictureImageFromFile(strfile)
                                    oGdPictureImaging.TiffAppendPageFromGdPictureImage(newTiffDoc, iTifImg)
                                    oGdPictureImaging.ReleaseGdPictureImage(iTifImg)
                                Else
                                    XtraMessageBox.Show(Message("A303"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            End If

                        ElseIf ext = ".jpg" Then
                            ' JPG, BMP and PNG hold one image each, so every page is saved
                            ' straight to the output path. icnt goes back to 0, so the finishing
                            ' block has nothing to close for these formats.
                            iNewdoc = oGdPictureImaging.CreateGdPictureImageFromFile(strfile)
                            oGdPictureImaging.SaveAsJPEG(iNewdoc, (strScanFolderName + strflnm))
                            icnt = 0
                            oGdPictureImaging.ReleaseGdPictureImage(iNewdoc)

                        ElseIf ext = ".bmp" Then
                            Internewdoc = oGdPictureImaging.CreateGdPictureImageFromFile(strfile)
                            oGdPictureImaging.SaveAsBMP(Internewdoc, (strScanFolderName + strflnm))
                            icnt = 0
                            oGdPictureImaging.ReleaseGdPictureImage(Internewdoc)
                        ElseIf ext = ".png" Then
                            Intnewdoc = oGdPictureImaging.CreateGdPictureImageFromFile(strfile)
                            oGdPictureImaging.SaveAsPNG(Intnewdoc, (strScanFolderName + strflnm))
                            icnt = 0
                            oGdPictureImaging.ReleaseGdPictureImage(Intnewdoc)
                        End If
                    Next
' Reached after the last page of the document, or by the jump from a failed PDF page.
labell:
                    ' For images 1 to icnt, each gets a new page sized to that image's width and
                    ' height, and the image is drawn at offset 1,1. With three images, pages 1 to
                    ' 3 show images 1 to 3. PdfEndPdf then completes the file, and the handle is
                    ' released.
                    If ext = ".pdf" Then
                        For i As Integer = 1 To icnt
                            Dim imgHgt As Single = oGdPictureImaging.PdfGetImageHeight(newPDFDoc, i)
                            Dim imgWth As Single = oGdPictureImaging.PdfGetImageWidth(newPDFDoc, i)
                            oGdPictureImaging.PdfNewPage(newPDFDoc, imgWth, imgHgt)
                            oGdPictureImaging.PdfDrawImage(newPDFDoc, i, 1, 1, imgWth, imgHgt)
                        Next
                        icnt = 0
                        oGdPictureImaging.PdfEndPdf(newPDFDoc)
                        oGdPictureImaging.ReleaseGdPictureImage(newPDFDoc)
                    ElseIf ext = ".tif" Then
                        ' A new TIFF is closed and its first-page handle released. In append mode
                        ' the whole multipage image is saved back over strfladrs with the
                        ' compression read from the file itself, so the appended pages follow the
                        ' existing file and not oCompression.
                        If blnApndFlg = False Then
                            oGdPictureImaging.TiffCloseMultiPageFile(newTiffDoc)
                            oGdPictureImaging.ReleaseGdPictureImage(newTiffDoc)
                        Else
                            oGdPictureImaging.TiffSaveMultiPageToFile(newTiffDoc, strfladrs, oGdPictureImaging.GetTiffCompression(newTiffDoc))
                            oGdPictureImaging.ReleaseGdPictureImage(newTiffDoc)
                        End If
                        icnt = 0
                    End If
                    j += 1
                Next
                ' A new import now files the generated files. dsFile gets a fresh schema, and each
                ' destination folder is imported in turn with its folder row, properties and
                ' container data loaded first.
                If blnApndFlg = False Then
                    Dim oFile As New clsFile(Nothing, Nothing)
                    dsFile = Schema_dataset()
                    If rdgScanner.SelectedIndex = 0 Then
                        ' Only the last path segment of strfolderid is used as the folder id, with
                        ' single quotes doubled inside the literal.
                        objDB.cmdDataset("select folderid,securityid,auditid,profileid, AUDITINHERIT from folderstructure where folderid='" & System.IO.Path.GetFileName(strfolderid).Replace("'", "''") & "'", dsFile, "DestinationFolder")
                        fillproperty("", False, al)
                        fillcontainer("", False, al)
                        ' Import runs while blnScan is True. The flag goes back to False after all
                        ' folders are done.
                        blnScan = True
                        clsFile.Import()
                        EditHashTable(System.IO.Path.GetFileName(strfolderid), True)
                        ' blnfillPage is raised when the destination is the folder focused in the
                        ' main explorer tree, compared by last path segment.
                        If strfolderid.Contains("\") Then
                            If System.IO.Path.GetFileName(strfolderid) = System.IO.Path.GetFileName(objMain.trvExplorer.FocusedNode.Item("Path")) Then
                                blnfillPage = True
                            End If
                        Else
                            If strfolderid = System.IO.Path.GetFileName(objMain.trvExplorer.FocusedNode.Item("Path")) Then
                                blnfillPage = True
                            End If
                        End If
                    Else
                        Dim colFDMasters As Object = Nothing
                        ' Batch destinations are the distinct FID values of the FileDetails rows:
                        ' all of them for a full batch import, and only those of the selected
                        ' documents for a selected import.
                        If sender Is btnBatImport Then
                            colFDMasters = From arow In SimProfFile Select FID = arow("FID") Distinct

                        ElseIf sender Is btnBatImportSel Then
                            colFDMasters = From arow In SimProfFile Where al.Contains(arow("PARENT_DOC_ID")) Select FID = arow("FID") Distinct

                        End If
                        If sender Is btnBatImportSel Then
                            For Each str1 As String In colFDMasters
                                Dim strFId As String = str1
                                objDB.cmdDataset("select folderid,securityid,auditid,profileid,AUDITINHERIT from folderstructure where folderid='" & System.IO.Path.GetFileName(strFId).Replace("'", "''") & "'", dsFile, "DestinationFolder")
                                ' The second argument is True only for the selected import, so
                                ' fillproperty and fillcontainer get the same scope flag as the
                                ' FID filter above.
                                fillproperty(strFId, True, al)
                                fillcontainer(strFId, True, al)
                                blnScan = True
                                clsFile.Import()
                                EditHashTable(System.IO.Path.GetFileName(strFId), True)
                                If strFId.Contains("\") Then
                                    If System.IO.Path.GetFileName(strFId) = System.IO.Path.GetFileName(objMain.trvExplorer.FocusedNode.Item("Path")) Then
                                        blnfillPage = True
                                    End If
                                Else
                                    If strFId = System.IO.Path.GetFileName(objMain.trvExplorer.FocusedNode.Item("Path")) Then
                                        blnfillPage = True
                                    End If
                                End If
                                ' When blnStatusScan is set, the rows of every dsFile table are
                                ' cleared while their columns are kept. The next folder's import
                                ' then starts from empty tables.
                                If blnStatusScan Then
                                    For Each dt As DataTable In dsFile.Tables
                                        dt.Rows.Clear()

                                    Next
                                End If
                            Next
                        Else
                            For Each str1 As String In colFDMasters
                                Dim strFId As String = str1
                                objDB.cmdDataset("select folderid,securityid,auditid,profileid,AUDITINHERIT from folderstructure where folderid='" & System.IO.Path.GetFileName(strFId).Replace("'", "''") & "'", dsFile, "DestinationFolder")
                                ' A full batch import passes False, while the selected import
                                ' passes True.
                                fillproperty(strFId, False, al)
                                fillcontainer(strFId, False, al)
                                blnScan = True
                                clsFile.Import()
                                EditHashTable(System.IO.Path.GetFileName(strFId), True)
                                If strFId.Contains("\") Then
                                    If System.IO.Path.GetFileName(strFId) = System.IO.Path.GetFileName(objMain.trvExplorer.FocusedNode.Item("Path")) Then
                                        blnfillPage = True
                                    End If
                                Else
                                    If strFId = System.IO.Path.GetFileName(objMain.trvExplorer.FocusedNode.Item("Path")) Then
                                        blnfillPage = True
                                    End If
                                End If
                                If blnStatusScan Then
                                    For Each dt As DataTable In dsFile.Tables
                                        dt.Rows.Clear()

                                    Next
                                End If
                            Next
                        End If
                    End If
                    blnScan = False ' value of flag used to decide whether to refresh file grid or not 
                    If blnStatusScan Then           'Refresh filegrid if upload successful 
                        ' Without a custom name, the counter goes back to 1. With a custom name
                        ' and prefix option 2 or suffix option 1, it moves past the documents just
                        ' filed. For example, a counter of 5 with 3 documents stores 8, in
                        ' Scan_Setting through objDB and in the matching dsScan_Setting row, and
                        ' then iflnmcntr becomes 8.
                        If blncustomname = False Then
                            iflnmcntr = 1
                        Else
                            If iprefix = 2 OrElse isuffix = 1 Then
                                ' In batch mode the database counter is written only while
                                ' blnsetflnm is False. Simple mode always writes it. The setting
                                ' ID is quoted with single quotes doubled.
                                If rdgScanner.SelectedIndex = 1 Then
                                    If blnsetflnm = False Then
                                        objDB.cmdExecuteNonQuery("Update Scan_Setting SET File_Name_Counter=" & iflnmcntr + iDocucnt & "WHERE Scan_Setting_ID='" & Convert.ToString(lkpBatScanSettings.EditValue).Replace("'", "''") & "'")
                                    End If
                                Else
                                    objDB.cmdExecuteNonQuery("Update Scan_Setting SET File_Name_Counter=" & iflnmcntr + iDocucnt & "WHERE Scan_Setting_ID='" & Convert.ToString(lkpSimScanSettings.EditValue).Replace("'", "''") & "'")
                                End If

                                ' Refreshes the file name of the active mode's setting. When
                                ' simple and batch use the same setting, the other mode is
                                ' refreshed as well, with blnsetflnm cleared first.
                                If blnsetflnm = False Then
                                    If rdgScanner.SelectedIndex = 0 Then

                                        Dim set_fname_proscanner As DataRow = dsScan_Setting.Tables(0).Rows.Find(lkpSimScanSettings.EditValue)
                                        setFilename_afterscan(set_fname_proscanner, "Simple")
                                        If lkpSimScanSettings.EditValue = lkpBatScanSettings.EditValue Then
                                            Dim set_fname_basscanner As DataRow = dsScan_Setting.Tables(0).Rows.Find(lkpBatScanSettings.EditValue)
                                            blnsetflnm = False
                                            setFilename_afterscan(set_fname_basscanner, "Batch")
                                        End If
                                        Dim colassign As Object = From r_set In dsScan_Setting.Tables(0) Where r_set("Scan_Setting_ID") = lkpSimScanSettings.EditValue
                                        For Each rowassign As DataRow In colassign
                                            rowassign("File_Name_Counter") = iflnmcntr + iDocucnt
                                        Next
                                        iflnmcntr = iflnmcntr + iDocucnt
                                    Else
                                        Dim set_fname_basscanner As DataRow = dsScan_Setting.Tables(0).Rows.Find(lkpBatScanSettings.EditValue)
                                        setFilename_afterscan(set_fname_basscanner, "Batch")
                                        If lkpSimScanSettings.EditValue = lkpBatScanSettings.EditValue Then
                                            Dim set_fname_proscanner As DataRow = dsScan_Setting.Tables(0).Rows.Find(lkpSimScanSettings.EditValue)
                                            blnsetflnm = False
                                            setFilename_afterscan(set_fname_proscanner, "Simple")
                                        End If
                                        Dim colassign As Object = From r_set In dsScan_Setting.Tables(0) Where r_set("Scan_Setting_ID") = lkpBatScanSettings.EditValue
                                        For Each rowassign As DataRow In colassign
                                            rowassign("File_Name_Counter") = iflnmcntr + iDocucnt
                                        Next
                                        iflnmcntr = iflnmcntr + iDocucnt

                                    End If
                                End If
                            End If
                        End If


                        ' A simple or full batch import ends the session. Images and scan tables
                        ' are cleared, counters reset, buttons and panels restored, and the chosen
                        ' setting, the UI checkbox and the scan type are saved through editXml for
                        ' the next session.
                        If sender IsNot btnBatImportSel Then
                            DisposeImgs()
                            If (tbtnPageView.Checked = True) Then
                                If sender Is btnBatImport Or sender Is btnSimImport Then
                                    tbtnPageView.Checked = False
                                    tbtnThumbnail.Checked = True
                                End If

                            End If
                            ' blnscanProf stays False while the scan tables are cleared and the
                            ' simple profile lookup is reloaded, and is set back to True
                            ' afterwards.
                            blnscanProf = False
                            ' Child rows are cleared before Master rows.
                            dsscan.Tables("Child").Rows.Clear()
                            dsscan.Tables("Master").Rows.Clear()

                            If sender Is btnSimImport Then
                                txtSimDesc.Text = ""
                                ' Simple mode also clears the description and reloads the profile
                                ' lookup for the same destination folder.
                                PropProfSim.GetLookupData(strfolderid, False)
                            End If
                            blnscanProf = True
                            ipagecnt = 0
                            iDocucnt = 0
                            ireverse = 0
                            tbstBlbkPg.Visibility = BarItemVisibility.Never
                            btnFileDocs.Enabled = False
                            dsFile.Tables.Clear()
                            oFile = Nothing
                            blndonescanning = False
                            Enable_DisableAll(1)
                            blnscanProf = True
                            btnScan.Text = "&Scan"
                            btnClose.Text = "&Close"

                            btnScan.Enabled = True
                            If sender Is btnSimImport Then
                                btnSimImport.Enabled = False
                                dvScan.SetReadOnly = False
                            ElseIf sender Is btnBatImport Then
                                btnBatImport.Enabled = False

                            End If
                            blnscanstart = False

                            enable_disable_Ribbon(0)
                            tbtnUndo.Enabled = False
                            tbtnReset.Enabled = False
                            If rdgScanner.SelectedIndex = 0 Then
                                '''''''XML code for saving info for next scanning
                                editXml("ScanSettingID", lkpSimScanSettings.EditValue, False)
                                If chkScanUI.Checked = True Then
                                    editXml("WIA", "True", False)
                                Else
                                    editXml("WIA", "False", False)
                                End If

                                ' Code for xml writing if user checks UI for batch
                            Else
                                editXml("ScanSettingID", lkpBatScanSettings.EditValue, False)
                                If chkBatUI.Checked = True Then
                                    editXml("WIA", "True", False)
                                Else
                                    editXml("WIA", "False", False)
                                End If


                            End If
                            ' The scan-mode index is stored, so the next session opens in the same
                            ' mode.
                            editXml("ScanType", rdgScanner.SelectedIndex.ToString, False)
                            ' DockPanel1 is shown and DockPanel2 hidden, as at the start of a
                            ' session.
                            DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                            DockPanel2.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                        Else
                            ' A selected import removes only the filed documents from the session.
                            ' Going from the last selected entry down to the first, it drops each
                            ' document's FileDetails and Properties rows and deletes it from the
                            ' viewer.
                            Dim SelDocList As ArrayList = New ArrayList()
                            SelDocList = dvScan.GetSelectedDocInfo
                            blnscanProf = False
                            For docno As Integer = SelDocList.Count - 1 To 0 Step -1
                                Dim rowdel As DataRow, delDocID As Integer
                                rowdel = SelDocList(docno)
                                delDocID = CInt(rowdel.Item("DOCID"))
                                Dim dsChildScan As New DataSet
                                Dim rowDocchilddel As IEnumerable(Of DataRow) = From row_del_prof In SimProfFile Where row_del_prof("PARENT_DOC_ID") = delDocID Select row_del_prof
                                Dim intdoccount As Int16
                                ' The query runs again on every index access, so after each
                                ' removal the sequence is one shorter. Going down keeps the index
                                ' valid: with three rows it removes index 2, then 1, then 0.
                                For intdoccount = rowDocchilddel.Count - 1 To 0 Step -1
                                    SimProfFile.Rows.Remove(rowDocchilddel(intdoccount))
                                Next
                                Dim rowDocmaster As IEnumerable(Of DataRow) = From row_del_prof1 In SimProfProperty Where row_del_prof1("PARENT_DOC_ID") = delDocID Select row_del_prof1
                                If Not (rowDocmaster Is Nothing) Then
                                    Dim intcount As Int16
                                    For intcount = rowDocmaster.Count - 1 To 0 Step -1
                                        SimProfProperty.Rows.Remove(rowDocmaster(intcount))
                                    Next
                                End If
                                dvScan.DeleteDocument(delDocID)
                            Next
                            ' Commits the removals in both profile tables.
                            SimProfProperty.AcceptChanges()
                            SimProfFile.AcceptChanges()
                            ' In page view, the viewer moves to the next document if there is one,
                            ' otherwise the previous one, and otherwise switches to thumbnails.
                            ' blnscanProf is True only while moving.
                            If (tbtnPageView.Checked = True) Then
                                If sender Is btnBatImportSel Then
                                    If tbtnNextDoc.Enabled Then
                                        blnscanProf = True
                                        NextDoc(False)
                                        blnscanProf = False
                                    ElseIf tbtnPrevDoc.Enabled Then
                                        blnscanProf = True
                                        PrevDoc(False)
                                        blnscanProf = False
                                    Else
                                        tbtnPageView.Checked = False
                                        tbtnThumbnail.Checked = True
                                    End If
                                End If

                            End If
                            ' When no documents remain, the session is reset as after a full
                            ' import, and the viewer image is cleared too. Otherwise the session
                            ' stays open with blnscanProf set to True.
                            If dsscan.Tables("Master").Rows.Count = 0 Then
                                DisposeImgs()
                                dsscan.Tables("Child").Rows.Clear()
                                dsscan.Tables("Master").Rows.Clear()
                                ipagecnt = 0
                                iDocucnt = 0
                                tbstBlbkPg.Visibility = BarItemVisibility.Never
                                ireverse = 0
                                btnFileDocs.Enabled = False
                                dsFile.Tables.Clear()
                                oFile = Nothing
                                blndonescanning = False
                                Enable_DisableAll(1)
                                blnscanProf = True
                                btnScan.Text = "&Scan"
                                btnScan.Enabled = True
                                btnClose.Text = "&Close"
                                If sender Is btnSimImport Then
                                    btnSimImport.Enabled = False
                                ElseIf sender Is btnBatImport Then
                                    btnBatImport.Enabled = False
                                End If
                                DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                                DockPanel2.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                                GdViewer1.Clear()

                                dvScan.SetReadOnly = False
                                blnscanstart = False

                                enable_disable_Ribbon(0)
                                tbtnUndo.Enabled = False
                                tbtnReset.Enabled = False
                                If rdgScanner.SelectedIndex = 0 Then
                                    '''''''XML code for saving info for next scanning
                                    editXml("ScanSettingID", lkpSimScanSettings.EditValue, False)
                                    If chkScanUI.Checked = True Then
                                        editXml("WIA", "True", False)
                                    Else
                                        editXml("WIA", "False", False)
                                    End If

                                    ' Code for xml writing if user checks UI for batch
                                Else
                                    editXml("ScanSettingID", lkpBatScanSettings.EditValue, False)
                                    If chkBatUI.Checked = True Then
                                        editXml("WIA", "True", False)
                                    Else
                                        editXml("WIA", "False", False)
                                    End If


                                End If
                                ' The scan-mode index is saved as in the other reset paths.
                                editXml("ScanType", rdgScanner.SelectedIndex.ToString, False)
                            Else
                                blnscanProf = True
                            End If
                        End If

                    End If

                Else
                    'code for Appending document
                    If strfladrs.ToLower.EndsWith("pdf") Then
                        ' Append to an existing PDF: with no page rows, the handler exits.
                        ' Otherwise the generated file's pages, given as the range string "0-N"
                        ' (for example "0-4" for four pages), are inserted after the last page in
                        ' the main PDF control. The result is saved over strfladrs and the control
                        ' is reset with New.
                        Dim icount As Integer = dsscan.Tables("Child").Rows.Count
                        If icount < 1 Then
                            Exit Sub
                        End If
                        ' The creator string read from the main PDF control picks the OCR code
                        ' below.
                        sCreator = objMain.AxVSPDFEditmain.getCreator
                        Dim spages As String = "0-" + icount.ToString

                        objMain.AxVSPDFEditmain.insertPagesFromPDF((strScanFolderName + SimProfFile.Rows(0).Item("FILENAMEPATH").ToString), , spages, IDP_LAST)
                        objMain.AxVSPDFEditmain.SaveEx(strfladrs)
                        objMain.AxVSPDFEditmain.New()

                    Else
                        ' Non-PDF targets have an empty creator, so only the OCR checkbox decides
                        ' the code.
                        sCreator = ""
                    End If
                    ' With OCR checked, the code is 1 when the creator contains the tested marker
                    ' and 8 otherwise. It is 0 when OCR is unchecked. The check-in dialog below
                    ' runs while this value is set, and Finally resets it to -1.
                    If Not (sCreator Is Nothing) Then
                        If sCreator.ToUpper.Contains("EZOCR") Then
                            If chkOCR.Checked = True Then
                                iScan_OCR_apnd = 1
                            Else
                                iScan_OCR_apnd = 0
                            End If
                        Else
                            If chkOCR.Checked = True Then
                                iScan_OCR_apnd = 8
                            Else
                                iScan_OCR_apnd = 0
                            End If
                        End If
                    Else
                        If chkOCR.Checked = True Then
                            iScan_OCR_apnd = 8
                        Else
                            iScan_OCR_apnd = 0
                        End If
                    End If


                    ' The check-in dialog opens in Append mode for the destination folder. On OK
                    ' the properties are saved, the session is cleared, the settings are written
                    ' to XML and the form closes. The dialog is disposed whether or not OK was
                    ' chosen.
                    Dim objcheckin As New frmCheckin_new(strfolderid, frmCheckin_new.OpenMode.Append, "", "")
                    If objcheckin.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        PropProfSim.save_Property()
                        DisposeImgs()

                        dsscan.Tables("Child").Rows.Clear()
                        dsscan.Tables("Master").Rows.Clear()
                        iScan_OCR_apnd = -1
                        ipagecnt = 0
                        iDocucnt = 0
                        If rdgScanner.SelectedIndex = 0 Then
                            '''''''XML code for saving info for next scanning
                            editXml("ScanSettingID", lkpSimScanSettings.EditValue, False)
                            If chkScanUI.Checked = True Then
                                editXml("WIA", "True", False)
                            Else
                                editXml("WIA", "False", False)
                            End If

                            ' Code for xml writing if user checks UI for batch
                        Else
                            editXml("ScanSettingID", lkpBatScanSettings.EditValue, False)
                            If chkBatUI.Checked = True Then
                                editXml("WIA", "True", False)
                            Else
                                editXml("WIA", "False", False)
                            End If
                        End If

                        editXml("ScanType", rdgScanner.SelectedIndex.ToString, False)
                        Me.Close()
                    End If
                    objcheckin.Dispose()
                End If
            End If
        Catch ex As Exception
            ' Any exception is logged, and it is also shown in a message box when show_error is
            ' set.
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            ' Runs on every exit, including the early Exit Sub paths, so the next click can start
            ' an import and the cursor and OCR code are back to their defaults.
            blnImportstart = False
            DefaultCursorSB()
            iScan_OCR_apnd = -1
        End Try

    End Sub
#End Region


#End Region

End Class
End Namespace
