' Fills the folder and file properties form, either for one selected object (FormLoad) or for a
' multi-selection in the main grid (FormLoadMultiple). FormLoad reads the object's security, audit
' and profile ids, owner and checkout state from the database, then the parent folder's ids into
' the Parent*TID fields for the security, audit and profile tabs. It then shows or hides controls
' and tab pages by object kind. Both paths then fill the name, description and location labels,
' with FormLoad reading them from drObj. Any exception is logged and shown only when show_error is
' set.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraTab
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Expects strFileFolderID and drObj to describe the same object before the call; the Folder
    ''' and File branches write the same shared fields (SecurityTid, AuditTid, strOwnID, blnfolder,
    ''' the Parent*TID set), which later code in this method reads.
    ''' </summary>
    Private Sub FormLoad(ByVal fType As FileFolderType)

        Try
            Select Case fType
                Case FileFolderType.Folder

                    Dim dtEditFolder As DataTable

                    ' The inner join with Usermaster means a folder whose owner has no user row
                    ' returns nothing, and then none of the folder's own ids, icon or owner label
                    ' are set.
                    dtEditFolder = objDB.cmdDataTable("select F.securityid,F.auditid,F.profileid,F.iconid,F.ownerid,U.UserName,F.CHECKOUTFLG from " & _
                    "folderstructure F,Usermaster U  where folderid='" & Replace(strFileFolderID, "'", "''") & "' and U.userid=F.ownerid")

                    If dtEditFolder.Rows.Count > 0 Then

                        SecurityTid = dtEditFolder.Rows(0)("securityid")
                        AuditTid = dtEditFolder.Rows(0)("auditid")
                        ProfileTId = dtEditFolder.Rows(0)("profileid")
                        ' The icon image is found by looking up "AUM" plus the stored icon id in
                        ' IconArrayMain and using that position in the main image list. The raw id
                        ' is kept in the Tag.
                        PictIcon.Image = objMain.imglstMain.Images(IconArrayMain.IndexOf("AUM" & dtEditFolder.Rows(0)("Iconid")))
                        PictIcon.Tag = dtEditFolder.Rows(0)("Iconid")
                        strOwnID = dtEditFolder.Rows(0)("Ownerid").ToString.Trim
                        strOwnerName = dtEditFolder.Rows(0)("UserName")

                        ' A checkout flag of "1" locks only the name box; description and other
                        ' fields stay editable here.
                        If dtEditFolder.Rows(0)("CHECKOUTFLG") = "1" Then
                            txtName.Properties.ReadOnly = True
                        End If

                        lblOwnerName.Text = strOwnerName
                        lblOwnerName.Tag = strOwnID


                        dtEditFolder.Clear()
                        ' Ownership shown on the General tab comes from FILEFOLDEROWNER, separate
                        ' from the owner column read above; when no row matches, the label keeps
                        ' its designer text.
                        dtEditFolder = objDB.cmdDataTable("Select F.OWNERID,U.UserName from FILEFOLDEROWNER F,Usermaster U " & _
                                                        "where F.FOLDERID='" & Replace(strFileFolderID, "'", "''") & "' and U.userid=F.OWNERID")
                        If dtEditFolder.Rows.Count > 0 Then
                            lblOwnershipText.Text = dtEditFolder.Rows(0)("UserName")
                            lblOwnershipText.Tag = dtEditFolder.Rows(0)("OWNERID")
                        End If

                    End If
                    dtEditFolder.Dispose()

                    ' Looks up the parent through FOLDERHEADER. A row found sets blnfolder True
                    ' and copies the parent ids; no row, as for a top-level object, sets blnfolder
                    ' False and leaves the Parent*TID fields untouched.
                    dtEditFolder = objDB.cmdDataTable("select securityid,auditid,profileid from folderstructure where " &
                                                      " FOLDERID = (SELECT FOLDERHEADER FROM FOLDERSTRUCTURE WHERE FOLDERID = '" & Replace(strFileFolderID, "'", "''") & "')")
                    If dtEditFolder.Rows.Count > 0 Then
                        blnfolder = True

                        'assign parent sec,audit and prof tid for binding it to treelist in security and audit and profile tabs 
                        ParentSecTID = dtEditFolder.Rows(0)("securityid")
                        ParentAuditTID = dtEditFolder.Rows(0)("auditid")
                        ParentProfTID = dtEditFolder.Rows(0)("profileid")
                    Else
                        blnfolder = False
                    End If
                    dtEditFolder.Dispose()

                    lblOCRStatus.Visible = False
                    lblOCRStatusVal.Visible = False
                    lblReocr.Visible = False
                    chkReOCR.Visible = False
                    txtVer.Visible = False
                    lblVersion.Visible = False


                    ' For a cabinet the checkout labels, section assignment group, third tab page
                    ' and add/remove link are hidden, and the icon layout view never scrolls.
                    If IsDrawer(strFileFolderID) Then
                        lblChOut.Visible = False
                        lblCkOut.Visible = False
                        lblFile.Text = "Cabinet"
                        grpSectionAssign.Visible = False
                        tabctrlNew.TabPages(2).PageVisible = False
                        hypAddRemove.Visible = False
                        layoutIcon.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
                    Else
                        lblFile.Text = "Folder"
                    End If

                    FillFolderProfile()

                Case FileFolderType.File

                    Dim dtEditFile As DataTable

                    ' Row 0 is read below without a count check, so when no container row joins to
                    ' a user the first access throws and control goes straight to the Catch block,
                    ' skipping the rest of the form fill.
                    dtEditFile = objDB.cmdDataTable("select C.securityid,C.auditid,C.ownerid,U.UserName,C.filename,C.OCR_Flag,C.FILESIZE,C.CHECKOUTFLG,C.VERSIONNOTE,C.VERSIONOWNER from " & _
                    "container C, Usermaster U where FILEID='" & Replace(strFileFolderID, "'", "''") & "' and U.userid=C.ownerid")


                    SecurityTid = dtEditFile.Rows(0)("securityid")
                    AuditTid = dtEditFile.Rows(0)("auditid")
                    strOwnID = dtEditFile.Rows(0)("Ownerid").ToString.Trim
                    strOwnerName = dtEditFile.Rows(0)("UserName")
                    lblOwnerName.Text = strOwnerName
                    lblOwnerName.Tag = strOwnID

                    ' Unlike the folder branch, the file icon is taken from the grid row's Icon
                    ' value, not from the database.
                    PictIcon.Image = objMain.imglstMain.Images.Item(drObj.Item("Icon"))

                    lblFile.Text = "File"

                    If dtEditFile.Rows(0)("CHECKOUTFLG") = "1" Then
                        txtName.Properties.ReadOnly = True
                    End If

                    'show version note

                    If IsDBNull(dtEditFile.Rows(0)("VERSIONNOTE")) Then
                        txtVer.Text = ""
                    Else
                        txtVer.Text = dtEditFile.Rows(0)("VERSIONNOTE")
                    End If

                    ' strVersionOwner is read here only; the rights check near the end of the
                    ' method compares it with the current user to decide whether the version note
                    ' stays editable.
                    strVersionOwner = dtEditFile.Rows(0)("VERSIONOWNER")

                    ' This path is overwritten before use by the common GetPath call after the
                    ' Select block.
                    strPath = GetPath(drObj.Item("ID"), "N").Split(CChar(">"))

                    CheckLinkFile()

                    'visible of Reocr visible 
                    If dtEditFile.Rows(0)("Filename").ToString.EndsWith("PDF", StringComparison.InvariantCultureIgnoreCase) Then
                        lblOCRStatus.Visible = True
                        lblOCRStatusVal.Visible = True
                        lblReocr.Visible = True
                        chkReOCR.Visible = True
                        'get the status of ocr from db
                        Dim OcrFlag As Object

                        OcrFlag = dtEditFile.Rows(0)("OCR_Flag")
                        ' Flags 0 and 2 show the same text. A value outside 0 to 8 leaves
                        ' lblOCRStatusVal with whatever text it already had.
                        If OcrFlag = 0 Then

                            lblOCRStatusVal.Text = "File not marked for OCR as per settings"

                        ElseIf OcrFlag = 1 Then
                            lblOCRStatusVal.Text = "In queue for OCR"
                        ElseIf OcrFlag = 2 Then
                            lblOCRStatusVal.Text = "File not marked for OCR as per settings"
                        ElseIf OcrFlag = 3 Then
                            lblOCRStatusVal.Text = "In queue to determine if OCR is needed"
                        ElseIf OcrFlag = 4 Then
                            lblOCRStatusVal.Text = "Skipped Text based PDF"
                        ElseIf OcrFlag = 5 Then
                            lblOCRStatusVal.Text = "In queue for forced OCR / Re-OCR"
                        ElseIf OcrFlag = 6 Then
                            lblOCRStatusVal.Text = "Failed"
                        ElseIf OcrFlag = 7 Then
                            lblOCRStatusVal.Text = "OCR complete"
                        ElseIf OcrFlag = 8 Then
                            lblOCRStatusVal.Text = "Merged or Edited PDF. OCR Status Unavailable."
                        End If

                    Else
                        lblOCRStatus.Visible = False
                        lblOCRStatusVal.Visible = False
                        lblReocr.Visible = False
                        chkReOCR.Visible = False
                    End If

                    dtEditFile.Dispose()

                    ' The parent here is the container's own folder, found through its Folderid,
                    ' rather than a FOLDERHEADER lookup.
                    dtEditFile = objDB.cmdDataTable("select securityid,auditid,profileid,folderid from folderstructure where " & _
                    " folderid = (select Folderid from container where fileid = '" & Replace(strFileFolderID, "'", "''") & "')")
                    
                    If dtEditFile.Rows.Count > 0 Then
                        blnfolder = True
                        'assign parent sec,audit and prof tid for binding it to treelist in security and audit and profile tabs 
                        ParentSecTID = dtEditFile.Rows(0)("securityid")
                        ParentAuditTID = dtEditFile.Rows(0)("auditid")
                        ParentProfTID = dtEditFile.Rows(0)("profileid")
                    Else
                        blnfolder = False
                    End If

                    If dtEditFile.Rows.Count > 0 Then
                        ' The file shows the ownership of its containing folder: FILEFOLDEROWNER
                        ' is queried with the parent folder id, not the file id.
                        Dim FileCollection As String = dtEditFile.Rows(0)("folderid")
                        dtEditFile.Clear()
                        dtEditFile = objDB.cmdDataTable("Select F.OWNERID,U.UserName from FILEFOLDEROWNER F,Usermaster U " & _
                                                        "where F.FOLDERID='" & Replace(FileCollection, "'", "''") & "' and U.userid=F.OWNERID")
                        If dtEditFile.Rows.Count > 0 Then
                            lblOwnershipText.Text = dtEditFile.Rows(0)("UserName")
                            lblOwnershipText.Tag = dtEditFile.Rows(0)("OWNERID")
                        End If
                    End If

                    dtEditFile.Dispose()

                    HypChangeIcon.Visible = False
                    txtVer.Visible = True
                    lblVersion.Visible = True
                    ' The file/folder count label is taken off the General tab entirely for a
                    ' single file, while FormLoadMultiple writes to it.
                    tabPageGeneral.Controls.Remove(lblFileFol)

                    chkSubsettingsAudit.Enabled = False
                    chkSubsettingsEmail.Enabled = False

                    ' Files hide tab pages 1, 5 and 7, and the subsetting checkboxes are both
                    ' disabled and hidden, since those settings only flow down to contents.
                    tabctrlNew.TabPages(1).PageVisible = False
                    tabctrlNew.TabPages(7).PageVisible = False
                    tabctrlNew.TabPages(5).PageVisible = False

                    lblContain.Visible = False
                    chkSubsettingsAudit.Visible = False
                    chkSubsettingsEmail.Visible = False

            End Select

            lblCrt.Text = drObj("Created Date")
            lblModify.Text = drObj("Modified Date")
            lblAccess.Text = drObj("Accessed Date")


            ' The loaded name is kept in the Text, the Tag and strOldObjectName, so it can still
            ' be read after the user edits the box.
            txtName.Text = drObj("Name")

            txtName.Tag = drObj("Name")
            strOldObjectName = drObj("Name")

            ' A DBNull description becomes an empty string rather than being assigned directly.
            If IsDBNull(drObj("Description")) = False Then
                txtDescr.Text = drObj("Description")
            Else
                txtDescr.Text = ""
            End If

            lblCkOut.Text = drObj("Out By").ToString


            ' Without the overwrite-and-delete right, name and description become read-only. The
            ' version note stays editable only when the trimmed version owner equals the trimmed
            ' current user id.
            If Not FileFolderRight(SecurityTid, strOwnID, RIGHT.OVERWRITEANDDELETE, Nothing, Nothing) Then

                txtName.Properties.ReadOnly = True
                txtDescr.Properties.ReadOnly = True
                If strVersionOwner.Trim = strUserId.Trim Then
                    txtVer.Properties.ReadOnly = False
                Else
                    txtVer.Properties.ReadOnly = True
                End If

            End If
            ' The location is the second ">"-separated segment of the path, e.g. "A>Cab\Sub" gives
            ' "Cab\Sub". A path without ">" has no second element and throws into the Catch block.
            strPath = GetPath(strFileFolderID, "N").Split(CChar(">"))
            lblLoc.Text = "Docsvault\" & strPath(1)
            lblLoc.BackColor = grpSectionAssign.BackColor

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds a summary for several selected grid rows. It counts folders and files, accumulates
    ''' their ids into strFileFolCollection, and disables per-object editing. For a single cabinet
    ''' selection or a non-root tree node it also prepares the profile, property and security tabs.
    ''' </summary>
    Private Sub FormLoadMultiple()
        Try

            ' These counters start at zero because Short locals default to 0. Cntfl is only ever
            ' used as a flag: -1 marks a cabinet selection.
            Dim Cntf As Short
            Dim Cntfl As Short
            Dim Cntd As Short
            Dim ln As Short

            IsMultiple = True

            ' Tab pages 4 to 7 are hidden for every multi-selection before any other checks.
            tabctrlNew.TabPages(4).PageVisible = False
            tabctrlNew.TabPages(5).PageVisible = False
            tabctrlNew.TabPages(6).PageVisible = False

            tabctrlNew.TabPages(7).PageVisible = False

            'This to show properties of multiple files and folders
            LabelControl2.Visible = True
            LabelControl7.Visible = True


            Dim ar As Array = objMain.gvActiveView.GetSelectedRows

            If IsDrawer(strFileFolderID) = True Then
                Cntfl = -1
            End If

            Dim objfile As New clsFile(Nothing, Nothing)

            For ln = 0 To (ar.Length - 1)

                ' Ids are appended with no separator. For rows whose ID is "DR" the Path value is
                ' used instead. Because strFileFolCollection is a field, anything already in it is
                ' extended rather than replaced.
                If strFileFolCollection = "" Then

                    If objMain.gvActiveView.GetRowCellValue(ar(ln), "ID").ToString() = "DR" Then

                        strFileFolCollection = CStr(objMain.gvActiveView.GetRowCellValue(ar(ln), "Path"))

                    Else

                        strFileFolCollection = CStr(objMain.gvActiveView.GetRowCellValue(ar(ln), "ID"))

                    End If


                Else

                    If objMain.gvActiveView.GetRowCellValue(ar(ln), "ID").ToString() = "DR" Then

                        strFileFolCollection = strFileFolCollection & objMain.gvActiveView.GetRowCellValue(ar(ln), "Path")

                    Else

                        strFileFolCollection = strFileFolCollection & objMain.gvActiveView.GetRowCellValue(ar(ln), "ID")

                    End If

                End If


                ' The kind is read from the first two characters of the ID: "FD" counts as a
                ' folder and "FL" as a file. Other prefixes such as "DR" add to neither count.
                If objMain.gvActiveView.GetRowCellValue(ar(ln), "ID").ToString.Substring(0, 2) = "FD" Then
                    Cntd = Cntd + 1
                ElseIf objMain.gvActiveView.GetRowCellValue(ar(ln), "ID").ToString.Substring(0, 2) = "FL" Then
                    Cntf = Cntf + 1
                End If

            Next ln

            txtName.Properties.ReadOnly = True
            lblContain.Text = "Selected:"

            If Cntfl = -1 Then
                txtName.Text = "Multiple cabinets"
                lblLoc.Text = "All in Docsvault"
                lblFile.Text = "Multiple cabinets"
                lblFileFol.Text = ar.Length & " cabinets"
                grpSectionAssign.Visible = False

            Else
                ' For example, two "FD" rows and one "FL" row give Cntd 2 and Cntf 1, and the
                ' label reads "1 file(s), 2 folder(s)". The label caption doubles the ampersand so
                ' a single & is displayed rather than taken as a mnemonic marker.
                If Cntf > 0 And Cntd > 0 Then
                    txtName.Text = "Multiple files & folders"
                    lblFile.Text = "Multiple files && folders"
                    lblFileFol.Text = Cntf & " file(s), " & Cntd & " folder(s)"
                ElseIf Cntf > 0 Then
                    txtName.Text = "Multiple files"
                    lblFile.Text = "Multiple files"
                    lblFileFol.Text = ar.Length & " files"
                    lblOwnership.Visible = False
                    lblOwnershipText.Visible = False
                    HypChangeOwnership.Visible = False
                    ' A files-only selection hides the ownership controls and tab page 1, as
                    ' single files do in FormLoad.
                    tabctrlNew.TabPages(1).PageVisible = False
                ElseIf Cntd > 0 Then
                    txtName.Text = "Multiple folders"
                    lblFile.Text = "Multiple folders"
                    lblFileFol.Text = ar.Length & " folders"
                End If
                ' Search results can come from many folders, so no common location is derived
                ' there.
                If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                    lblLoc.Text = "Various Folders"
                Else
                    ' Only the first ten characters of strFileFolderID are passed to GetPath, and
                    ' the last backslash segment is dropped. For example "Cab\Sub\Item" shows
                    ' "Cab\Sub", while a segment without a backslash is shown whole.
                    strPath = GetPath(strFileFolderID.Substring(0, 10), "N").Split(CChar(">"))
                    If InStr(strPath(1), "\") <> 0 Then
                        lblLoc.Text = "All in Docsvault\" & strPath(1).Substring(0, strPath(1).LastIndexOf("\"))
                    Else
                        lblLoc.Text = "All in Docsvault\" & strPath(1)
                    End If
                End If

                FillSectionAssign()
            End If

            txtDescr.Text = ""

            HypChangeIcon.Visible = False
            PictIcon.Visible = False

            lblLoc.BackColor = grpSectionAssign.BackColor

            ' When the focused tree node is the "DV" root, tab pages 1 to 7 are all hidden,
            ' leaving only the General tab.
            If objMain.trvExplorer.FocusedNode.Tag = "DV" Then
                tabctrlNew.TabPages(1).PageVisible = False
                tabctrlNew.TabPages(2).PageVisible = False
                tabctrlNew.TabPages(3).PageVisible = False
                tabctrlNew.TabPages(4).PageVisible = False
                tabctrlNew.TabPages(5).PageVisible = False
                tabctrlNew.TabPages(6).PageVisible = False
                tabctrlNew.TabPages(7).PageVisible = False
            End If


            lblCreate.Visible = False
            lblCrt.Visible = False
            lblModify.Visible = False
            lblAccess.Visible = False

            LabelControl1.Visible = False
            LabelControl4.Visible = False

            lblChOut.Visible = False
            lblCkOut.Visible = False

            lblVersion.Visible = False
            txtVer.Visible = False

            ' No single owner applies to several objects, so the owner shows "None" and the remove
            ' and edit buttons are disabled.
            lblOwnerName.Text = "None"
            cmdRemove.Enabled = False
            cmdEdit.Enabled = False

            ' The profile and property grids are filled before the profile option radio is set,
            ' and the security table is created before its radio is set. Index 1 is chosen for
            ' both options in every multi-selection that reaches this block.
            If objMain.trvExplorer.FocusedNode.Tag <> "DV" Then

                FillFolderProfile()
                FillProperty()
                rdoProfileOption.SelectedIndex = 1

                CreateTableSecurity()
                rdoSecurityOption.SelectedIndex = 1

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
