' Files the rows selected in a grid view of a watch folder. It reads the watch folder's settings
' from the database and makes sure each selected row not named ".." has an entry in the
' FileDetails table of dsFl_Prof. It then imports the rows in groups, one group per distinct
' PROFILEID. When LOCAL_GLOBALWATCHFOLDER is False, each group's physical paths go to a new
' frmAddFileFolder, which runs its own import. Otherwise each group's IDs are fetched through a
' stored procedure, turned into rows of dsFile and passed to clsFile.Import. Module-level state
' such as blnWFImport, blnWFBackup, blnServerWF, strWFBackupPath and dsFl_Prof carries settings to
' the called code, and the Finally block resets the two import flags.
Imports System.IO
Imports GalbeRio.ModMain

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' The handler acts only when at least one grid row is selected and the focused filing-location
    ''' node is not tagged "DV". The focused explorer node's Tag and "Notes" column decide which
    ''' watch folder's settings are read.
    ''' </summary>
    Private Sub btnFilling_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFilling.Click
        Try

            ' Holds one entry per selected row, built as Path, then "Š", then ID. When a profile
            ' group takes an entry, the entry is overwritten with -99, so later groups skip it.
            Dim arrLOCDOCIDPath As New ArrayList

            ' Taken from KEEPORIGINALDATE. When True, the created date of each imported item is
            ' copied; otherwise it is left null.
            Dim blnKeepOriginal As Boolean

            ' Taken from DELETEFROMSOURCE. It is passed to the import form's delete checkbox, and
            ' in the local branch it also decides blnWFBackup.
            Dim blnDeleteFromSource As Boolean

            ' Running FolderId for the FolderStructure rows. It is never reset, so folders are
            ' numbered 0, 1, 2 and so on across all profile groups of one click.
            Dim i As Integer = 0
            Dim dsValue As New DataSet
            Dim arrfile As Integer
            ' First holds the base name of the filing path. In the server branch it is overwritten
            ' with each group's profile ID.
            Dim strflname As String
            Dim arrGridrows As Array

            ''*** Retrieve WatchFolder information
            If gvActiveView.SelectedRowsCount = 0 Then
                Exit Sub
            End If
            If trvFillingLoc.FocusedNode.Tag = "DV" Then
                Exit Sub
            End If

            ' With Notes = 1 and a tag starting with "WD", the tag is an ffid, and the watch
            ' folder is found through the wfid of its watchfilefolderstructure row. Otherwise the
            ' tag itself is used as the WFID. Doubling quotes does not change the "WD" prefix.
            If trvExplorer.FocusedNode("Notes") = 1 Then
                If Replace(trvExplorer.FocusedNode.Tag, "'", "''").StartsWith("WD") = True Then
                    dsValue = objDB.cmdDataset("Select KEEPORIGINALDATE,DELETEFROMSOURCE,FOLDERPATH,LOCAL_GLOBALWATCHFOLDER from watchfolder where wfid=(select wfid from watchfilefolderstructure where ffid='" & Replace(trvExplorer.FocusedNode.Tag, "'", "''") & "')")
                Else
                    dsValue = objDB.cmdDataset("Select KEEPORIGINALDATE,DELETEFROMSOURCE,FOLDERPATH,LOCAL_GLOBALWATCHFOLDER from watchfolder where  WFID = '" & Replace(trvExplorer.FocusedNode.Tag, "'", "''") & "'")
                End If

            Else
                dsValue = objDB.cmdDataset("Select KEEPORIGINALDATE,DELETEFROMSOURCE,FOLDERPATH,LOCAL_GLOBALWATCHFOLDER from watchfolder where  WFID = '" & Replace(trvExplorer.FocusedNode.Tag, "'", "''") & "'")
            End If
            If gvActiveView.SelectedRowsCount >= 1 Then
                ' Example: a filing path of "C:\Docs\Invoices" gives "Invoices".
                strflname = System.IO.Path.GetFileNameWithoutExtension(trvFillingLoc.FocusedNode("Path").ToString)


                ' First pass: each selected row whose ID has no FileDetails entry yet gets one
                ' through setFiledetailsprofiledata. The entry carries the filing path, the
                ' section lookup value and the batch description, with OCR set to NotdoOCRImport.
                For Each arrViews As Integer In gvActiveView.GetSelectedRows()
                    If gvActiveView.GetRowCellValue(arrViews, "Name") IsNot Nothing Then
                        If gvActiveView.GetRowCellValue(arrViews, "Name") <> ".." Then
                            Dim drsetprof = From profile As DataRow In dsFl_Prof.Tables("FileDetails")
                                            Select profile
                                            Where profile.Item("ID") = gvActiveView.GetRowCellValue(arrViews, "ID")

                            If drsetprof.Count = 0 Then

                                ' Only the focused row can take the name typed in txtflnmwf. Other
                                ' rows, and the focused row when that text is blank, keep their
                                ' grid Name. Example: focused "a.pdf" with text "Invoice1" becomes
                                ' "Invoice1", while another selected row "b.pdf" stays "b.pdf".
                                Dim Micro_determine = If(gvActiveView.FocusedRowHandle <> arrViews, gvActiveView.GetRowCellValue(arrViews, "Name"), (If(txtflnmwf.Text.Trim = "", gvActiveView.GetRowCellValue(arrViews, "Name"), txtflnmwf.Text.Trim)))
                                setFiledetailsprofiledata(gvActiveView.GetRowCellValue(arrViews, "Path"), Micro_determine, trvFillingLoc.FocusedNode("Path"), lkpBatSection.EditValue, txtBatDesc.Text, "", ProfileProperties.OCRProf.NotdoOCRImport)
                            End If
                        End If
                    End If
                Next
            End If


            ' Second pass over the same selection, limited to rows whose ID is not DBNull. The
            ' same FileDetails ID check guards each setFiledetailsprofiledata call, so a row
            ' already handled above is not added again.
            arrGridrows = gvActiveView.GetSelectedRows()
            For y As Integer = 0 To arrGridrows.Length - 1
                If gvActiveView.GetRowCellValue(arrGridrows(y), "Name") IsNot Nothing Then
                    If gvActiveView.GetRowCellValue(arrGridrows(y), "Name") <> ".." Then
                        If gvActiveView.GetRowCellValue(arrGridrows(y), "ID") IsNot DBNull.Value Then
                            ' Rows tagged "b" also go through getAll_filesFolders. A non-global
                            ' watch folder passes the row's Path with False. A global one passes
                            ' its ID with True, plus the Path.
                            If gvActiveView.GetRowCellValue(arrGridrows(y), "Tag").ToString() = "b" Then

                                Dim drsetprof = From profile As DataRow In dsFl_Prof.Tables("FileDetails")
                                                Where profile.Item("ID") = gvActiveView.GetRowCellValue(arrGridrows(y), "ID")
                                                Select profile
                                If drsetprof.Count = 0 Then
                                    setFiledetailsprofiledata(gvActiveView.GetRowCellValue(arrGridrows(y), "Path"), gvActiveView.GetRowCellValue(arrGridrows(y), "Name"), trvFillingLoc.FocusedNode("Path"), lkpBatSection.EditValue, txtBatDesc.Text, "", ProfileProperties.OCRProf.NotdoOCRImport)
                                End If
                                If dsValue.Tables(0).Rows(0)("LOCAL_GLOBALWATCHFOLDER") = False Then
                                    getAll_filesFolders(gvActiveView.GetRowCellValue(arrGridrows(y), "Path"), False, False, "")
                                Else
                                    getAll_filesFolders(gvActiveView.GetRowCellValue(arrGridrows(y), "ID"), True, False, gvActiveView.GetRowCellValue(arrGridrows(y), "Path"))

                                End If
                            Else

                                Dim drsetprof = From profile As DataRow In dsFl_Prof.Tables("FileDetails")
                                                Where profile.Item("ID") = gvActiveView.GetRowCellValue(arrGridrows(y), "ID")
                                                Select profile
                                If drsetprof.Count = 0 Then
                                    setFiledetailsprofiledata(gvActiveView.GetRowCellValue(arrGridrows(y), "Path"), gvActiveView.GetRowCellValue(arrGridrows(y), "Name"), trvFillingLoc.FocusedNode("Path"), lkpBatSection.EditValue, txtBatDesc.Text, "", ProfileProperties.OCRProf.NotdoOCRImport)
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' A False result stops the filing before any import. The FileDetails entries added
            ' above are left in place.
            If checkparameters() = False Then
                Exit Sub
            End If


            ' Columns are read by position: 0 is KEEPORIGINALDATE, 1 is DELETEFROMSOURCE and 2 is
            ' FOLDERPATH. The select lists above must keep this order.
            If dsValue.Tables(0).Rows.Count > 0 Then

                blnKeepOriginal = CBool(dsValue.Tables(0).Rows(0).Item(0))

                blnDeleteFromSource = CBool(dsValue.Tables(0).Rows(0).Item(1))
                If dsValue.Tables(0).Rows(0)("LOCAL_GLOBALWATCHFOLDER") = False Then


                    strWFBackupPath = dsValue.Tables(0).Rows(0).Item(2)

                Else
                    ' For a global watch folder, the backup path comes from column 1 of the
                    ' focused explorer node instead of the database FOLDERPATH.
                    strWFBackupPath = trvExplorer.FocusedNode(1).ToString


                End If
            End If


            ' Tells the called import code that the files come from a watch folder. The Finally
            ' block sets it back to False.
            blnWFImport = True
            '****Importing the files and Folder into MelraNex Database **********

            If dsValue.Tables(0).Rows(0)("LOCAL_GLOBALWATCHFOLDER") = False Then


                ' A backup is requested only when files are not deleted from the source.
                If blnDeleteFromSource = False Then
                    blnWFBackup = True

                Else
                    blnWFBackup = False

                End If


                Dim ro As Array = objMain.gvActiveView.GetSelectedRows()
                Dim row As Integer = 0


                ' Rows with a DBNull Path are left out, so they never reach any profile group.
                For row = 0 To ro.Length - 1
                    If IsDBNull(gvActiveView.GetRowCellValue(ro(row), "Path")) = False Then
                        arrLOCDOCIDPath.Add(gvActiveView.GetRowCellValue(ro(row), "Path").ToString & "Š" & gvActiveView.GetRowCellValue(ro(row), "ID").ToString())
                    End If

                Next

                ' The distinct PROFILEIDs come from every FileDetails row, not only the current
                ' selection. A profile with no matching selected row produces an empty group,
                ' which is skipped below.
                Dim aproid = (From result As DataRow In dsFl_Prof.Tables("FileDetails")
                              Select result("PROFILEID")).Distinct
                Dim AL_Dist_prof As New ArrayList

                For Each a_pd As String In aproid
                    AL_Dist_prof.Add(a_pd)
                Next
                ' Example: A (ID 1, profile P1), B (ID 2, P2) and C (ID 3, P1). Group P1 collects
                ' the paths of A and C and marks both -99, then group P2 collects B. Each entry
                ' goes to the first profile whose FileDetails row has the same ID.
                For a_pd = 0 To AL_Dist_prof.Count - 1
                    Dim strWatchProfile As String = AL_Dist_prof(a_pd)
                    Dim arrLOCWFDOCID As New ArrayList
                    For b = 0 To arrLOCDOCIDPath.Count - 1
                        ' Element 0 is the path and element 1 is the ID. An entry replaced by -99
                        ' converts to "-99" with no separator, so element 0 is "-99" and the check
                        ' below skips it.
                        Dim arr_dc = CStr(arrLOCDOCIDPath(b)).Split("Š")
                        If arr_dc(0) <> "-99" Then
                            Dim result_profile = From result_a_s As DataRow In dsFl_Prof.Tables("FileDetails")
                                                 Where result_a_s.Item("PROFILEID") = strWatchProfile And result_a_s.Item("ID") = arr_dc(1)
                                                 Select result_a_s
                            If result_profile.Count > 0 Then
                                arrLOCWFDOCID.Add(arr_dc(0))
                                arrLOCDOCIDPath(b) = -99
                            End If
                        End If


                    Next
                    If arrLOCWFDOCID.Count = 0 Then

                        Continue For
                    End If

                    ' A new import form is made for each profile group and disposed once that
                    ' group's import finishes.
                    frmImport = New frmAddFileFolder(strWatchProfile, False)

                    frmImport.blnFromWF = True

                    frmImport.arrImpFilesFolders.AddRange(arrLOCWFDOCID)
                    frmImport.chkOriSystem.Checked = blnKeepOriginal
                    frmImport.chkImportDelete.Checked = blnDeleteFromSource

                    ' Index of the last backslash in the group's first path. "C:\WF\a.pdf" gives
                    ' 5, and that value is used for the whole group.
                    frmImport.intFolderPathLength = arrLOCWFDOCID(0).LastIndexOf("\")

                    ' The renaming loop below then changes rows of frmImport.dsTree before
                    ' cmdImport_Click runs.
                    frmImport.AddFileFolder(arrLOCWFDOCID, Nothing)

                    Dim dr As DataRow

                    ' A FileDetails row whose chosen NAME differs from its DOCID file name renames
                    ' tree "File" rows. The match is any FFNAME containing the DOCID base name,
                    ' both compared in lowercase. So DOCID "C:\x\report.pdf" gives the
                    ' pattern "*report*", and every matching row gets the new name.
                    For Each dr In dsFl_Prof.Tables("FileDetails").Rows
                        ' The loop walks every FileDetails row, not only this group's. Rows with
                        ' an empty NAME are passed over.
                        If dr("NAME") <> "" Then
                            If dr("NAME") <> Path.GetFileName(dr("DOCID").ToString()) Then
                                Dim drTree = From tree As DataRow In frmImport.dsTree.Tables(0)
                                             Where tree.Item("FFNAME").ToString().ToLower Like "*" + Path.GetFileNameWithoutExtension(dr("DOCID").ToString().ToLower) + "*" And tree.Item("IsFolder") = "File"
                                             Select tree
                                If drTree.Count() > 0 Then
                                    For Each tempRow As DataRow In drTree
                                        tempRow("Name") = dr("Name").ToString().Trim()
                                    Next
                                End If


                            End If
                        End If

                    Next
                    ' The import form receives the same dsFl_Prof instance, with its FileDetails
                    ' and Properties, before the import runs.
                    frmImport.PropProf.dsFl_Prof = dsFl_Prof


                    ' The import button's handler is called directly with this click's sender and
                    ' arguments.
                    frmImport.cmdImport_Click(sender, e)
                    blnServerWF = False

                    frmImport.Dispose()
                Next
            Else
                ' Server branch: blnServerWF is raised for the called code, and no backup is made.
                blnServerWF = True
                blnWFBackup = False
                Dim arrserverWFDOCID As New ArrayList


                Dim arrGridrowsWatchfolder As Array = objMain.gvActiveView.GetSelectedRows()
                Dim rowserverWF As Integer = 0


                For rowserverWF = 0 To arrGridrowsWatchfolder.Length - 1
                    If IsDBNull(gvActiveView.GetRowCellValue(arrGridrowsWatchfolder(rowserverWF), "Path")) = False Then
                        arrLOCDOCIDPath.Add(gvActiveView.GetRowCellValue(arrGridrowsWatchfolder(rowserverWF), "Path").ToString & "Š" & gvActiveView.GetRowCellValue(arrGridrowsWatchfolder(rowserverWF), "ID").ToString())
                    End If

                Next
                Dim AL_Dist_profWatch As New ArrayList
                Dim aproidWatch = (From result As DataRow In dsFl_Prof.Tables("FileDetails")
                                   Select result("PROFILEID")).Distinct

                For Each a_pd As String In aproidWatch
                    AL_Dist_profWatch.Add(a_pd)
                Next
                ' Grouping works as in the local branch, but each group collects IDs (element 1)
                ' instead of paths, because the stored procedure looks items up by OBJID.
                For a_pdWatch = 0 To AL_Dist_profWatch.Count - 1
                    ' A new DataSet for each group, so the GetFileFolder rows walked below come
                    ' only from this group's IDs.
                    Dim importFF As New DataSet
                    Dim strWatchProfile As String = AL_Dist_profWatch(a_pdWatch)
                    arrserverWFDOCID = New ArrayList
                    For b = 0 To arrLOCDOCIDPath.Count - 1
                        Dim arr_dcWatch = CStr(arrLOCDOCIDPath(b)).Split("Š")
                        If arr_dcWatch(0) <> "-99" Then
                            Dim result_profileWatch = From result_a_s As DataRow In dsFl_Prof.Tables("FileDetails")
                                                      Where result_a_s.Item("PROFILEID") = strWatchProfile And result_a_s.Item("ID") = arr_dcWatch(1)
                                                      Select result_a_s
                            If result_profileWatch.Count > 0 Then
                                arrserverWFDOCID.Add(arr_dcWatch(1))
                                arrLOCDOCIDPath(b) = -99
                            End If
                        End If

                    Next
                    If arrserverWFDOCID.Count = 0 Then
                        Continue For
                    End If

                    ' From here the profile ID stands as the destination. It is used whole as the
                    ' destination path, and through Path.GetFileName as the FolderId, FolderHeader
                    ' and the folderstructure lookup key.
                    strflname = strWatchProfile

                    ' SELECTFDFLFROMWF is called once per ID with the OBJID parameter, and its
                    ' rows are loaded into importFF's "GetFileFolder" table. The shared arrParam
                    ' and arrValue lists are rebuilt and then cleared on every call.
                    For arrfile = 0 To arrserverWFDOCID.Count - 1
                        arrParam = New ArrayList
                        arrValue = New ArrayList
                        arrParam.Add("OBJID")
                        arrValue.Add(arrserverWFDOCID(arrfile))
                        objDB.storeProcedureDataset("SELECTFDFLFROMWF", importFF, arrParam, arrValue, "GetFileFolder", Nothing)
                        arrParam.Clear()
                        arrValue.Clear()
                    Next



                    ' A "properties" table with six text columns is added to importFF. It is not
                    ' filled in this method.
                    Dim dtprop As New DataTable
                    dtprop.TableName = "properties"
                    dtprop.Columns.Add("PROPERTYID")
                    dtprop.Columns.Add("PROPERTYNAME")
                    dtprop.Columns.Add("DEFAULTVALUE")
                    dtprop.Columns.Add("REQUIREDFIELD")
                    dtprop.Columns.Add("DATATYPE")
                    dtprop.Columns.Add("Path")
                    importFF.Tables.Add(dtprop)
                    dsFile = New DataSet
                    dsFile = Schema_dataset()
                    ' Loads the folderstructure row whose folderid equals the destination base
                    ' name into the "DestinationFolder" table of the schema dataset.
                    objDB.cmdDataset("select folderid,securityid,auditid,profileid,AUDITINHERIT from folderstructure where folderid='" & Path.GetFileName(strflname).Replace("'", "''") & "'", dsFile, "DestinationFolder")


                    For y1 = 0 To importFF.Tables("GetFileFolder").Rows.Count - 1
                        ' Rows whose FFID starts with "WF" become Container rows with their own
                        ' property rows, and Continue For then skips the folder code. All other
                        ' rows fall through and become FolderStructure rows.
                        If importFF.Tables("GetFileFolder").Rows(y1)("FFID").ToString.StartsWith("WF") Then
                            Dim drV = dsFile.Tables("Container").NewRow()

                            ' "DF" items get the fixed parent "\File". For "FF", the root path
                            ' length of the focused explorer node is cut from PHYSICALPATH and the
                            ' directory is taken. Root "C:\WF" with "C:\WF\Sub\a.txt" gives
                            ' "\Sub". Any other value leaves FileSize and both parent fields
                            ' unset.
                            Select Case importFF.Tables("GetFileFolder").Rows(y1)("FILEFOLDER")
                                Case "DF"
                                    drV("FileSize") = importFF.Tables("GetFileFolder").Rows(y1)("FFSIZE")
                                    drV("ParentFolderPath") = "\File"
                                    drV("ParentFolderIDPath") = "\File"
                                Case "FF"
                                    drV("FileSize") = importFF.Tables("GetFileFolder").Rows(y1)("FFSIZE")
                                    drV("ParentFolderPath") = System.IO.Path.GetDirectoryName(importFF.Tables("GetFileFolder").Rows(y1)("PHYSICALPATH").ToString.Substring(trvExplorer.FocusedNode(1).ToString.Length))
                                    drV("ParentFolderIDPath") = System.IO.Path.GetDirectoryName(importFF.Tables("GetFileFolder").Rows(y1)("PHYSICALPATH").ToString.Substring(trvExplorer.FocusedNode(1).ToString.Length))
                            End Select


                            drV("FileId") = ""

                            Dim strFName As String = ""
                            Dim strSection As String = ""
                            Dim strdesc As String = ""
                            Dim strprofid As String
                            ' If several FileDetails rows share the OBJID, the values of the last
                            ' one win.
                            Dim resultdet = From profile As DataRow In dsFl_Prof.Tables("FileDetails")
                                            Where profile.Item("ID") = importFF.Tables("GetFileFolder").Rows(y1)("OBJID")
                                            Select profile

                            If resultdet.Count > 0 Then
                                For Each foldProf As DataRow In resultdet
                                    strFName = foldProf.Item("Name").ToString
                                    strSection = foldProf.Item("Section").ToString
                                    strdesc = foldProf.Item("Desc").ToString
                                    strprofid = foldProf.Item("PROFILEID").ToString
                                Next
                            End If
                            ' A blank chosen name falls back to the stored FFNAME.
                            If strFName.Trim() = "" Then
                                drV("FileName") = importFF.Tables("GetFileFolder").Rows(y1)("FFNAME").ToString()
                            Else
                                drV("FileName") = strFName
                            End If

                            drV("FolderId") = Path.GetFileName(strflname)
                            drV("VersionNote") = ""

                            drV("SFilepath") = importFF.Tables("GetFileFolder").Rows(y1)("PHYSICALPATH").ToString()
                            drV("DestinationFilePath") = strflname
                            drV("FileFolder") = importFF.Tables("GetFileFolder").Rows(y1)("FILEFOLDER").ToString()
                            drV("SectionID") = strSection
                            drV("filedesc") = strdesc
                            ' OCR_FLAG is set from the final file name's extension, compared in
                            ' lowercase: "Scan.PDF" gives 3, and anything else, including no
                            ' extension, gives 2.
                            If Path.GetExtension(drV("FileName").ToString()).ToLower = ".pdf" Then

                                drV("OCR_FLAG") = 3
                            Else
                                drV("OCR_FLAG") = 2
                            End If

                            Dim pagecnt As Integer = 0

                            drV("Thumbnail") = importFF.Tables("GetFileFolder").Rows(y1)("THUMBNAIL")
                            drV("PageCount") = pagecnt

                            drV("profid") = strprofid

                            ' The modified date is always copied and the accessed date is always
                            ' null. Only the created date depends on blnKeepOriginal.
                            If blnKeepOriginal = True Then

                                drV("FILECREATEDDATE") = importFF.Tables("GetFileFolder").Rows(y1)("CREATEDDATE")
                                drV("FILEMODIFIEDDATE") = importFF.Tables("GetFileFolder").Rows(y1)("MODIFYDATE")
                                drV("FILEACCESSEDDATE") = DBNull.Value

                            Else
                                drV("FILECREATEDDATE") = DBNull.Value
                                drV("FILEMODIFIEDDATE") = importFF.Tables("GetFileFolder").Rows(y1)("MODIFYDATE")
                                drV("FILEACCESSEDDATE") = DBNull.Value
                            End If

                            dsFile.Tables("Container").Rows.Add(drV)
                            ' Properties rows whose DOCID equals the item's OBJID become
                            ' FileProperties rows. They share the item's profile and physical
                            ' path.
                            Dim fileprop = From prop1 As DataRow In dsFl_Prof.Tables("Properties")
                                           Where prop1.Item("DOCID") = importFF.Tables("GetFileFolder").Rows(y1)("OBJID")
                                           Select prop1
                            For Each foldprop As DataRow In fileprop
                                ' A string that is Nothing compares equal to "" here, so the
                                ' fallback to ProfileId also applies when no FileDetails row
                                ' matched.
                                If strprofid = "" Then

                                    strprofid = ProfileId
                                End If
                                Dim dr1 = dsFile.Tables("FileProperties").NewRow()
                                dr1("ProfileId") = strprofid
                                dr1("PropertyId") = foldprop("PROPERTYID")
                                dr1("PropertyValue") = foldprop("PROPERTYVALUE")

                                dr1("SFilePath") = importFF.Tables("GetFileFolder").Rows(y1)("PHYSICALPATH")
                                ' Computed the same way as the "FF" parent path: cut the root
                                ' length, then take the directory.
                                dr1("ParentFolderPath") = System.IO.Path.GetDirectoryName(importFF.Tables("GetFileFolder").Rows(y1)("PHYSICALPATH").ToString.Substring(trvExplorer.FocusedNode(1).ToString.Length))
                                dsFile.Tables("FileProperties").Rows.Add(dr1)
                            Next
                            Continue For
                        End If
                        ' Folder rows take their chosen name, section, description and profile
                        ' from FileDetails the same way, with the last match winning.
                        Dim strFName1 As String = ""
                        Dim strSection1 As String = ""
                        Dim strdesc1 As String = ""
                        Dim strprofid1 As String
                        Dim resultfold = From folder As DataRow In dsFl_Prof.Tables("FileDetails")
                                         Where folder.Item("ID") = importFF.Tables("GetFileFolder").Rows(y1)("OBJID")
                                         Select folder
                        If resultfold.Count > 0 Then
                            For Each foldProf As DataRow In resultfold
                                strFName1 = foldProf.Item("Name").ToString
                                strSection1 = foldProf.Item("Section").ToString
                                strdesc1 = foldProf.Item("Desc").ToString
                                strprofid1 = foldProf.Item("PROFILEID").ToString
                            Next
                        End If
                        Dim drV1 = dsFile.Tables("FolderStructure").NewRow()
                        ' For folders, every occurrence of the root path is removed instead of
                        ' cutting by length, and the directory is not taken. Root "C:\WF" with
                        ' "C:\WF\Sub" gives "\Sub".
                        drV1("ParentFolderPath") = importFF.Tables("GetFileFolder").Rows(y1)("PHYSICALPATH").ToString.Replace(CStr(trvExplorer.FocusedNode(1)), "")
                        drV1("ParentFolderIDPath") = importFF.Tables("GetFileFolder").Rows(y1)("PHYSICALPATH").ToString.Replace(CStr(trvExplorer.FocusedNode(1)), "")
                        drV1("SectionID") = strSection1
                        drV1("folderdesc") = strdesc1
                        ' Takes the running counter, which is advanced a few lines below.
                        drV1("FolderId") = i
                        If strFName1 = "" Then
                            drV1("FolderName") = importFF.Tables("GetFileFolder").Rows(y1)("FFNAME").ToString
                        Else
                            drV1("FolderName") = strFName1
                        End If

                        drV1("FolderHeader") = Path.GetFileName(strflname)
                        drV1("SFolderpath") = importFF.Tables("GetFileFolder").Rows(y1)("PHYSICALPATH").ToString
                        drV1("DestinationFolderPath") = strflname
                        drV1("FileFolder") = importFF.Tables("GetFileFolder").Rows(y1)("FILEFOLDER").ToString

                        i = i + 1
                        ' The same date rules as for files: the modified date is always kept, and
                        ' the created date only when blnKeepOriginal is True.
                        If blnKeepOriginal = True Then

                            drV1("FOLDERCREATEDATE") = importFF.Tables("GetFileFolder").Rows(y1)("CREATEDDATE")
                            drV1("FOLDERMODIFIEDDATE") = importFF.Tables("GetFileFolder").Rows(y1)("MODIFYDATE")
                            drV1("FOLDERACCESSEDDATE") = DBNull.Value
                        Else
                            drV1("FOLDERCREATEDATE") = DBNull.Value
                            drV1("FOLDERMODIFIEDDATE") = importFF.Tables("GetFileFolder").Rows(y1)("MODIFYDATE")
                            drV1("FOLDERACCESSEDDATE") = DBNull.Value
                        End If


                        drV1("ProfID") = strprofid1
                        dsFile.Tables("FolderStructure").Rows.Add(drV1)
                        Dim folprop = From prop2 As DataRow In dsFl_Prof.Tables("Properties")
                                      Where prop2.Item("DOCID") = importFF.Tables("GetFileFolder").Rows(y1)("OBJID")
                                      Select prop2
                        For Each foldprop1 As DataRow In folprop
                            Dim drp1 = dsFile.Tables("FolderProperties").NewRow()
                            drp1("ProfileId") = strprofid1
                            drp1("PropertyId") = foldprop1("PROPERTYID")
                            drp1("PropertyValue") = foldprop1("PROPERTYVALUE")

                            drp1("SFolderPath") = importFF.Tables("GetFileFolder").Rows(y1)("PHYSICALPATH")
                            ' Folder property rows cut the root by length, which gives the
                            ' folder's own relative path, not its parent directory.
                            drp1("ParentFolderPath") = importFF.Tables("GetFileFolder").Rows(y1)("PHYSICALPATH").ToString.Substring(trvExplorer.FocusedNode(1).ToString.Length)
                            dsFile.Tables("FolderProperties").Rows.Add(drp1)
                        Next
                    Next
                    ' Raised before the import so the called code sees that an import is in
                    ' progress.
                    blnImport = True

                    Dim Objectscan = New clsFile(Nothing, Nothing)
                    ' Runs once per profile group, after dsFile has been rebuilt from
                    ' Schema_dataset and filled for that group.
                    clsFile.Import()

                    ' The focused watch folder node is refreshed after each group's import.
                    RefershWatchFolder(trvExplorer.FocusedNode)

                Next
            End If

        Catch ex As Exception


            ' The FileDetails and Properties rows are cleared so the next filing starts empty. The
            ' full exception text is shown only when show_error is True.
            WriteLog(ex.ToString)
            dsFl_Prof.Tables("FileDetails").Rows.Clear()
            dsFl_Prof.Tables("Properties").Rows.Clear()
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If

        Finally
            ' Runs on every exit from the Try, including the early Exit Sub calls, so both import
            ' flags are always set back to False.
            blnWFBackup = False
            blnWFImport = False
        End Try
    End Sub
End Class
End Namespace
