' Propagates filing-profile data from folders to the folders and files beneath them, and fills the
' grids that describe files about to be filed. getAll_filesFolders works on the DOCID-keyed
' FileDetails and Properties tables of ProfPropWF.dsFl_Prof. For each item it refreshes the
' details, replaces the old property rows with copies of a source item's rows, and restores the
' profile id. On local disk the source is the parent folder and the walk recurses, so a folder's
' rows are rebuilt before its children copy them. For the server, the item list comes from a
' database function and the source is a single DOCID passed in. fillproperty and FillContainer
' append rows to dsFile's FileProperties and Container tables, and the remaining handlers open
' dialogs and lock the profile panel after a successful save.
#Region "Imports"
Imports System.IO
Imports System.IO.Path
Imports GalbeRio
#End Region

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Methods"

#Region "getAll_filesFoldersMultiThread"
    ''' <summary>
    ''' With blnwfserver False, str is a local folder walked on disk; with True, str is passed to
    ''' the server list function and strdocidSWF names the DOCID whose property rows every listed
    ''' item receives. blnAplyPropVal decides whether copied rows keep the source values or start
    ''' blank. Any exception ends the whole walk at that point and is shown in a message box, and
    ''' rows already rewritten stay as they are.
    ''' </summary>
    Private Function getAll_filesFolders(ByVal str As String, ByVal blnwfserver As Boolean, ByVal blnAplyPropVal As Boolean, Optional ByVal strdocidSWF As String = "")
        Try
            If blnwfserver = False Then
                Dim di As New DirectoryInfo(str)
                Dim aryFi As DirectoryInfo() = di.GetDirectories()

                ' Subfolders are handled before files, and each subfolder is finished, including
                ' its own recursion, before the next one starts, so the tree is walked depth
                ' first.
                For z As Integer = 0 To aryFi.Count - 1
                    Dim strdocid As String = aryFi(z).FullName
                    Dim strSection As String = ""
                    Dim strFolder As String = ""
                    Dim filedescfl As String = ""
                    Dim strprofileid As String = ""
                    ' Reads the item's current folder path, section and profile id; if several
                    ' FileDetails rows match, the last one's values are kept, and with none all
                    ' three stay empty strings.
                    Dim delrows As IEnumerable(Of DataRow) = From f In ProfPropWF.dsFl_Prof.Tables("FileDetails") Where f("DOCID") = aryFi(z).FullName

                    For Each roz As DataRow In delrows
                        strFolder = roz("FOLDERPATH").ToString()
                        strSection = roz("SECTION").ToString()
                        filedescfl = ""
                        strprofileid = roz("PROFILEID")
                    Next

                    ' The local branch passes an empty string where the server branch passes the
                    ' file name; the PROFILEID read above is kept so it can be written back after
                    ' this call.
                    ProfPropWF.setFiledetailsprofiledata(strdocid, "", strFolder, strSection, filedescfl, "", ProfileProperties.OCRProf.NotdoOCRImport)

                    Dim dprop As IEnumerable(Of DataRow) = From p In ProfPropWF.dsFl_Prof.Tables("Properties") Where p("DOCID") = aryFi(z).FullName
                    If dprop.Count > 0 Then
                        ' The query is lazy, so each index re-runs it against the shrinking table;
                        ' counting down keeps every index on a row still present, e.g. with three
                        ' matches it removes the third, then the second of the two left, then the
                        ' first.
                        For y As Integer = dprop.Count - 1 To 0 Step -1

                            ProfPropWF.dsFl_Prof.Tables("Properties").Rows.Remove(dprop(y))

                        Next
                    End If

                    ProfPropWF.dsFl_Prof.Tables("Properties").AcceptChanges()
                    ' The source rows belong to the parent directory, and single quotes are
                    ' doubled for the filter. The filter is an exact equality test. Example: for
                    ' C:\A\B the rows copied are those whose DOCID is C:\A.
                    Dim rows() As DataRow = ProfPropWF.dsFl_Prof.Tables("Properties").Select("DOCID = '" & GetDirectoryName(Replace(aryFi(z).FullName, "'", "''")) & "'")
                    For Each rowsele As DataRow In rows

                        Dim drnew As DataRow = ProfPropWF.dsFl_Prof.Tables("Properties").NewRow
                        drnew("DOCID") = aryFi(z).FullName
                        drnew("PROPERTYID") = rowsele("PROPERTYID").ToString()
                        drnew("PROPERTYNAME") = rowsele("PROPERTYNAME").ToString()
                        drnew("REQUIREDFIELD") = rowsele("REQUIREDFIELD").ToString()
                        drnew("DATATYPE") = rowsele("DATATYPE").ToString()

                        ' Example: a parent row with PROPERTYVALUE 42 yields a child row holding
                        ' 42 when blnAplyPropVal is True and an empty string when it is False; the
                        ' ID, name, required flag and data type are copied either way.
                        If blnAplyPropVal Then
                            drnew("PROPERTYVALUE") = rowsele("PROPERTYVALUE")
                        Else
                            drnew("PROPERTYVALUE") = ""
                        End If
                        ProfPropWF.dsFl_Prof.Tables("Properties").Rows.Add(drnew)
                    Next
                    ' Accepting here leaves the newly added rows in the Unchanged state rather
                    ' than Added.
                    ProfPropWF.dsFl_Prof.Tables("Properties").AcceptChanges()

                    ' Writes back the PROFILEID read before setFiledetailsprofiledata, so whatever
                    ' that call left in the column is replaced by the earlier value, which is
                    ' empty if no row matched beforehand.
                    Dim d As IEnumerable(Of DataRow) = From p In ProfPropWF.dsFl_Prof.Tables("FileDetails") Where p("DOCID") = aryFi(z).FullName
                    If d.Count > 0 Then
                        For Each roz As DataRow In d
                            roz("PROFILEID") = strprofileid
                            ProfPropWF.dsFl_Prof.Tables("FileDetails").AcceptChanges()
                        Next
                    End If

                    ' Recursion comes only after this folder's own property rows are rebuilt,
                    ' because its subfolders and files copy from this folder's DOCID; strdocidSWF
                    ' is not passed on, and the local branch does not read it.
                    getAll_filesFolders(aryFi(z).FullName, blnwfserver, blnAplyPropVal)
                Next

                ' Files go through the same steps as folders but without recursion; each copies
                ' the rows of its containing folder, which for files directly under str are
                ' whatever rows str already has.
                Dim aryfile_fl As FileInfo() = di.GetFiles()

                For z As Integer = 0 To aryfile_fl.Count - 1
                    Dim strdocid As String = aryfile_fl(z).FullName
                    Dim strSection As String = ""
                    Dim strFolder As String = ""
                    Dim filedescfl As String = ""
                    Dim strprofileid As String = ""
                    Dim delrows As IEnumerable(Of DataRow) = From f In ProfPropWF.dsFl_Prof.Tables("FileDetails") Where f("DOCID") = aryfile_fl(z).FullName

                    For Each roz As DataRow In delrows
                        strFolder = roz("FOLDERPATH").ToString()
                        strSection = roz("SECTION").ToString()
                        filedescfl = ""
                        ' ToString here turns a DBNull PROFILEID into an empty string.
                        strprofileid = roz("PROFILEID").ToString()
                    Next

                    ProfPropWF.setFiledetailsprofiledata(strdocid, "", strFolder, strSection, filedescfl, "", ProfileProperties.OCRProf.NotdoOCRImport)

                    Dim dprop As IEnumerable(Of DataRow) = From p In ProfPropWF.dsFl_Prof.Tables("Properties") Where p("DOCID") = aryfile_fl(z).FullName
                    If dprop.Count > 0 Then
                        For y As Integer = dprop.Count - 1 To 0 Step -1
                            ProfPropWF.dsFl_Prof.Tables("Properties").Rows.Remove(dprop(y))
                        Next

                    End If

                    ProfPropWF.dsFl_Prof.Tables("Properties").AcceptChanges()
                    ' Same parent lookup as for subfolders: a file C:\A\x.pdf copies the rows
                    ' whose DOCID is C:\A.
                    Dim rows() As DataRow = ProfPropWF.dsFl_Prof.Tables("Properties").Select("DOCID = '" & GetDirectoryName(Replace(aryfile_fl(z).FullName, "'", "''")) & "'")
                    For Each rowsele As DataRow In rows

                        Dim drnew As DataRow = ProfPropWF.dsFl_Prof.Tables("Properties").NewRow
                        drnew("DOCID") = strdocid
                        drnew("PROPERTYID") = rowsele("PROPERTYID").ToString()
                        drnew("PROPERTYNAME") = rowsele("PROPERTYNAME").ToString()
                        drnew("REQUIREDFIELD") = rowsele("REQUIREDFIELD").ToString()
                        drnew("DATATYPE") = rowsele("DATATYPE").ToString()

                        If blnAplyPropVal Then
                            drnew("PROPERTYVALUE") = rowsele("PROPERTYVALUE")
                        Else
                            drnew("PROPERTYVALUE") = ""
                        End If
                        ProfPropWF.dsFl_Prof.Tables("Properties").Rows.Add(drnew)
                    Next
                    ProfPropWF.dsFl_Prof.Tables("Properties").AcceptChanges()

                    Dim d As IEnumerable(Of DataRow) = From p In ProfPropWF.dsFl_Prof.Tables("FileDetails") Where p("DOCID") = aryfile_fl(z).FullName
                    If d.Count > 0 Then
                        For Each roz As DataRow In d
                            roz("PROFILEID") = strprofileid
                            ProfPropWF.dsFl_Prof.Tables("FileDetails").AcceptChanges()
                        Next
                    End If
                Next
            Else
                Dim dtbl As New DataTable
                ' The folder is embedded in the SQL literal with single quotes doubled; each
                ' returned row supplies a PHYSICALPATH and an FID.
                dtbl = objDB.cmdDataTable("select * from dbo.GetFileFolderListWF_Server('" & Replace(str, "'", "''") & "')")

                For Each r As DataRow In dtbl.Rows
                    ' FIDs starting with wd in any letter case take this branch; both branches run
                    ' the same steps and differ only in how PROFILEID is read.
                    If r("FID").ToString().ToLower().StartsWith("wd") Then
                        Dim fqface As String = r("PHYSICALPATH")

                        Dim strSection As String = ""
                        Dim strFolder As String = ""
                        Dim filedescfl As String = ""
                        Dim strprofileid As String = ""
                        Dim delrows As IEnumerable(Of DataRow) = From f In ProfPropWF.dsFl_Prof.Tables("FileDetails") Where f("DOCID") = fqface

                        For Each roz As DataRow In delrows
                            strFolder = roz("FOLDERPATH").ToString()
                            strSection = roz("SECTION").ToString()
                            filedescfl = ""
                            strprofileid = roz("PROFILEID")
                        Next
                        ' Unlike the local branch, the file name taken from the physical path is
                        ' passed as the second argument.
                        ProfPropWF.setFiledetailsprofiledata(fqface, IO.Path.GetFileName(fqface), strFolder, strSection, filedescfl, "", ProfileProperties.OCRProf.NotdoOCRImport)

                        Dim dprop As IEnumerable(Of DataRow) = From p In ProfPropWF.dsFl_Prof.Tables("Properties") Where p("DOCID") = fqface

                        If dprop.Count > 0 Then
                            For y As Integer = dprop.Count - 1 To 0 Step -1
                                ProfPropWF.dsFl_Prof.Tables("Properties").Rows.Remove(dprop(y))
                            Next
                        End If

                        ProfPropWF.dsFl_Prof.Tables("Properties").AcceptChanges()
                        ' On the server every listed item copies from the one DOCID strdocidSWF
                        ' rather than from its parent path.
                        Dim rows() As DataRow = ProfPropWF.dsFl_Prof.Tables("Properties").Select("DOCID = '" & Replace(strdocidSWF, "'", "''") & "'")
                        For Each rowsele As DataRow In rows
                            Dim drnew As DataRow = ProfPropWF.dsFl_Prof.Tables("Properties").NewRow
                            drnew("DOCID") = fqface
                            drnew("PROPERTYID") = rowsele("PROPERTYID").ToString()
                            drnew("PROPERTYNAME") = rowsele("PROPERTYNAME").ToString()
                            drnew("REQUIREDFIELD") = rowsele("REQUIREDFIELD").ToString()
                            drnew("DATATYPE") = rowsele("DATATYPE").ToString()

                            If blnAplyPropVal Then
                                drnew("PROPERTYVALUE") = rowsele("PROPERTYVALUE")
                            Else
                                drnew("PROPERTYVALUE") = ""
                            End If
                            ProfPropWF.dsFl_Prof.Tables("Properties").Rows.Add(drnew)
                        Next
                        ProfPropWF.dsFl_Prof.Tables("Properties").AcceptChanges()

                        Dim d As IEnumerable(Of DataRow) = From p In ProfPropWF.dsFl_Prof.Tables("FileDetails") Where p("DOCID") = fqface

                        If d.Count > 0 Then
                            For Each roz As DataRow In d
                                roz("PROFILEID") = strprofileid
                                ProfPropWF.dsFl_Prof.Tables("FileDetails").AcceptChanges()
                            Next
                        End If
                    Else
                        ' Every other FID, including an empty one, comes here.
                        Dim fqdwg As String = r("PHYSICALPATH")

                        Dim strSection As String = ""
                        Dim strFolder As String = ""
                        Dim filedescfl As String = ""
                        Dim strprofileid As String = ""

                        Dim delrows As IEnumerable(Of DataRow) = From f In ProfPropWF.dsFl_Prof.Tables("FileDetails") Where f("DOCID") = fqdwg

                        For Each roz As DataRow In delrows
                            strFolder = roz("FOLDERPATH").ToString()
                            strSection = roz("SECTION").ToString()
                            filedescfl = ""
                            strprofileid = roz("PROFILEID").ToString()
                        Next

                        ProfPropWF.setFiledetailsprofiledata(fqdwg, IO.Path.GetFileName(fqdwg), strFolder, strSection, filedescfl, "", ProfileProperties.OCRProf.NotdoOCRImport)

                        Dim dprop As IEnumerable(Of DataRow) = From p In ProfPropWF.dsFl_Prof.Tables("Properties") Where p("DOCID") = fqdwg
                        If dprop.Count > 0 Then
                            For y As Integer = dprop.Count - 1 To 0 Step -1
                                ProfPropWF.dsFl_Prof.Tables("Properties").Rows.Remove(dprop(y))
                            Next
                        End If

                        ProfPropWF.dsFl_Prof.Tables("Properties").AcceptChanges()
                        Dim rows() As DataRow = ProfPropWF.dsFl_Prof.Tables("Properties").Select("DOCID = '" & Replace(strdocidSWF, "'", "''") & "'")
                        For Each rowsele As DataRow In rows
                            Dim drnew As DataRow = ProfPropWF.dsFl_Prof.Tables("Properties").NewRow
                            drnew("DOCID") = fqdwg
                            drnew("PROPERTYID") = rowsele("PROPERTYID").ToString()
                            drnew("PROPERTYNAME") = rowsele("PROPERTYNAME").ToString()
                            drnew("REQUIREDFIELD") = rowsele("REQUIREDFIELD").ToString()
                            drnew("DATATYPE") = rowsele("DATATYPE").ToString()

                            If blnAplyPropVal Then
                                drnew("PROPERTYVALUE") = rowsele("PROPERTYVALUE")
                            Else
                                drnew("PROPERTYVALUE") = ""
                            End If
                            ProfPropWF.dsFl_Prof.Tables("Properties").Rows.Add(drnew)
                        Next
                        ProfPropWF.dsFl_Prof.Tables("Properties").AcceptChanges()

                        Dim d As IEnumerable(Of DataRow) = From p In ProfPropWF.dsFl_Prof.Tables("FileDetails") Where p("DOCID") = fqdwg
                        If d.Count > 0 Then
                            For Each roz As DataRow In d
                                roz("PROFILEID") = strprofileid
                                ProfPropWF.dsFl_Prof.Tables("FileDetails").AcceptChanges()
                            Next
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' Shown whether or not show_error is set, unlike the other handlers in this class.
            MessageBox.Show(ex.ToString())
        End Try
    End Function

#End Region
#Region "Filing Profile editing control "
    ''' <summary>
    ''' Appends one FileProperties row per property of the current ProfPropWF profile, each seeded
    ''' with that property's DEFAULTVALUE and tied to fldr through SFilePath. Rows are only
    ''' appended, so a second call for the same folder adds the whole set again. An exception
    ''' mid-loop keeps the rows already added, is logged, and is shown only when show_error is set.
    ''' </summary>
    Private Sub fillproperty(Optional ByVal fldr As String = "", Optional ByVal blnsel As Boolean = False, Optional ByVal arrdocid1 As ArrayList = Nothing)
        Try
            Dim dr As DataRow
            For i As Integer = 0 To ProfPropWF.dtProp.Rows.Count - 1
                dr = dsFile.Tables("FileProperties").NewRow
                dr("ProfileId") = ProfPropWF.ProfileId
                dr("PropertyId") = ProfPropWF.dtProp.Rows(i)("PROPERTYID")
                dr("PropertyValue") = ProfPropWF.dtProp.Rows(i)("DEFAULTVALUE")
                dr("SFilePath") = fldr  'parent folder path
                ' ParentFolderPath is fixed to \File, the same value FillContainer stores for
                ' Container rows.
                dr("ParentFolderPath") = "\File"

                dsFile.Tables("FileProperties").Rows.Add(dr)
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub 'fillproperty
    ''' <summary>
    ''' Builds and commits one Container row for the file at FilePath. The file must exist because
    ''' its size is read first; if FileLen or any later step throws, the row is never added and the
    ''' error is logged.
    ''' </summary>
    Private Sub FillContainer(ByVal strParentFolder As String, Optional ByVal FilePath As String = "", Optional ByVal blnKeepOriginalDate As Boolean = False)
        Dim dr As DataRow
        Try
            dr = dsFile.Tables("Container").NewRow

            dr("FileSize") = FileLen(FilePath)
            dr("ParentFolderPath") = "\File"
            dr("ParentFolderIDPath") = ""
            dr("FileId") = ""
            dr("FileName") = IO.Path.GetFileName(FilePath.Trim)
            dr("FolderId") = strParentFolder
            dr("VersionNote") = ""
            dr("SFilepath") = FilePath.Trim
            ' The destination comes from column 1 of the node focused in trvFillingLoc, and the
            ' section and description come from the batch controls, so those must be set when this
            ' runs.
            dr("DestinationFilePath") = trvFillingLoc.FocusedNode(1).ToString()
            dr("FileFolder") = "DF"
            dr("SectionID") = lkpBatSection.EditValue
            dr("filedesc") = txtBatDesc.Text

            Dim iPageCount As Integer = 0
            ' iPageCount stays 0 unless CreateThumbnailNew sets it through its argument; a Nothing
            ' result stores DBNull in Thumbnail.
            Dim bytArr() As Byte = CreateThumbnailNew(FilePath.Trim, WT, HT, iPageCount, 1)

            If Not IsNothing(bytArr) Then 'copy thumbnail files
                dr("Thumbnail") = bytArr
            Else
                dr("Thumbnail") = DBNull.Value
            End If
            dr("PageCount") = iPageCount

            ' The three file dates are always stored as DBNull here.
            dr("FILECREATEDDATE") = DBNull.Value
            dr("FILEMODIFIEDDATE") = DBNull.Value
            dr("FILEACCESSEDDATE") = DBNull.Value

            dsFile.Tables("Container").Rows.Add(dr)
            ' Committing right away leaves the new row Unchanged rather than Added.
            dsFile.Tables("Container").AcceptChanges()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Opens frmStaticWFList modally; errors are logged and shown only when show_error is set.
    ''' </summary>
    Private Sub mnuViewStaticWF_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuViewStaticWF.ItemClick
        Try

            Dim f As New frmStaticWFList
            f.ShowDialog()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Opens frmTempForm modally; this handler has no error handling, so an exception leaves the
    ''' handler unhandled.
    ''' </summary>
    Private Sub BarButtonItem5_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem5.ItemClick
        Dim f As New frmTempForm
        f.ShowDialog()
    End Sub
#End Region

    ''' <summary>
    ''' Only a save_Property result of True changes the UI; on False the panel stays editable and
    ''' the save and cancel buttons stay visible.
    ''' </summary>
    Private Sub cmdsaveprof_Click(sender As System.Object, e As System.EventArgs) Handles cmdsaveprof.Click
        Dim blnClosefrm As Boolean = True
        Try
            If ProfPropRightPanel.save_Property() = True Then

                ' Locks the panel, disables and hides the save and cancel buttons, and hides the
                ' profile lookup, leaving the saved profile read-only.
                ProfPropRightPanel.AllowEdit = False
                objMain.cmdcancelprof.Enabled = False
                objMain.cmdsaveprof.Enabled = False

                ProfPropRightPanel.Show_lkpProfile = False
                objMain.cmdsaveprof.Visible = False
                objMain.cmdcancelprof.Visible = False
                If objMain.ProfPropRightPanel.dtProp.Rows.Count > 0 Then
                    ' Ampersands are doubled so the caption shows them literally instead of as
                    ' mnemonic markers, e.g. R&D becomes R&&D and displays as R&D; the same
                    ' doubled text is set as the tooltip. The name comes from the first property
                    ' row, so with no rows the caption is left unchanged.
                    objMain.grpProfile.Text = "Profile: " & Replace(objMain.ProfPropRightPanel.dtProp.Rows(0)("ProfileName"), "&", "&&")
                    ToolTipCtlProfile.SetToolTip(objMain.grpProfile, Replace(objMain.ProfPropRightPanel.dtProp.Rows(0)("ProfileName"), "&", "&&"))
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
