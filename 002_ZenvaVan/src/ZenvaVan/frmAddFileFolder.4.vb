' Turns the rows of dsTree's "source" table into new rows of dsFile's Container, FolderStructure,
' FileProperties and FolderProperties tables, ready for adding files and folders. Each source row
' is routed by its FileFolder code: "EF" gives both a container row and a folder row, "DF" and
' "FF" give a file row, and any other code gives a folder row. Descriptions, sections, profile ids
' and property values are copied from PropProf.dsFl_Prof by matching the row's Dir, DirID or Path.
' Every routine logs exceptions through WriteLog and shows them only when show_error is set.
Imports System.IO
Imports GalbeRio.ModMain
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient

Namespace ZenvaVan
Partial Public Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Walks the source rows once, adding rows to dsFile without clearing it, so calling it twice
    ''' duplicates every entry. The outer Try covers the whole loop, so an exception that escapes
    ''' the inner handlers stops the remaining rows from being processed.
    ''' </summary>
    Private Sub FillContainer()
        Try
            Dim drContainer As DataRow
            Dim drFldStruct As DataRow
            Dim flag As Boolean = False
            ' Running FolderId counter shared by the "EF" and plain-folder branches; file rows do
            ' not advance it. Example: source rows EF, FF, F get FolderIds 0 and 1 on their folder
            ' rows, and none for the file.
            Dim intcount As Integer = 0
            For Each dr As DataRow In dsTree.Tables("source").Rows

                ' Rows whose Path is empty or only spaces are skipped entirely and add nothing to
                ' either table.
                If dr("Path").ToString.Trim <> "" Then
                    ' An "EF" row is written twice: once to Container with FileSize 0 and once to
                    ' FolderStructure, so it appears both as an entry in its parent and as a
                    ' folder of its own.
                    If dr("FileFolder") = "EF" Then

                        drContainer = dsFile.Tables("Container").NewRow
                        drContainer("FileSize") = 0
                        drContainer("ParentFolderPath") = dr("Dir").ToString()
                        drContainer("ParentFolderIDPath") = dr("DirID").ToString()
                        drContainer("FileId") = ""
                        drContainer("FileName") = dr("Name").ToString()
                        drContainer("FolderId") = strFolderHeader 'Parent FolderId
                        drContainer("VersionNote") = txtVersionNote.Text.Trim()

                        drContainer("SFilepath") = dr("Path").ToString
                        drContainer("DestinationFilePath") = strFullParentIDPath.ToString
                        drContainer("FileFolder") = dr("FileFolder").ToString()

                        ' Finds FileDetails rows whose PATHID equals the row's DirID or whose PATH
                        ' equals its Dir; only the first match is used below, and with no match
                        ' the description, section and profile columns stay unset.
                        Dim drFileProp() As DataRow = (From Rows As DataRow In PropProf.dsFl_Prof.Tables("FileDetails")
                                               Where Rows.Field(Of String)("PATHID") = dr("DirID").ToString() _
                                               Or Rows.Field(Of String)("PATH") = dr("Dir").ToString() _
                                                Select Rows).ToArray()

                        If drFileProp.Count > 0 Then
                            drContainer("filedesc") = drFileProp(0)("DESC")
                            drContainer("SectionID") = drFileProp(0)("SECTION")
                            drContainer("PROFID") = drFileProp(0)("PROFILEID")
                        End If


                        dsFile.Tables("Container").Rows.Add(drContainer)

                        ' Unlike the plain-folder branch further down, this FolderStructure row
                        ' gets only ParentFolderPath, not ParentFolderIDPath.
                        drFldStruct = dsFile.Tables("FolderStructure").NewRow
                        drFldStruct("ParentFolderPath") = dr("Dir").ToString()

                        If drFileProp.Count > 0 Then
                            drFldStruct("folderdesc") = drFileProp(0)("DESC")
                            drFldStruct("SectionID") = drFileProp(0)("SECTION")
                            drFldStruct("PROFID") = drFileProp(0)("PROFILEID")
                        End If


                        drFldStruct("FolderId") = intcount
                        drFldStruct("FolderName") = dr("Name").ToString()

                        drFldStruct("FolderHeader") = strFolderHeader 'Parent FolderId
                        drFldStruct("SFolderpath") = dr("Path").ToString
                        drFldStruct("DestinationFolderPath") = strFullParentIDPath.ToString
                        drFldStruct("FileFolder") = dr("FileFolder").ToString()
                        intcount = intcount + 1

                        ' With chkOriSystem checked, a CreatedDate carried on the source row is
                        ' used for all three dates; otherwise creation and last-write times are
                        ' read from the directory on disk and the access date is left null.
                        If chkOriSystem.Checked Then
                            Try
                                If dr("CreatedDate") IsNot DBNull.Value Then
                                    drFldStruct("FOLDERCREATEDATE") = dr("CreatedDate")
                                    drFldStruct("FOLDERMODIFIEDDATE") = dr("CreatedDate")
                                    drFldStruct("FOLDERACCESSEDDATE") = dr("CreatedDate")
                                Else
                                    ' Reads the folder's times from disk through DirectoryInfo on
                                    ' the row's Path.
                                    With New DirectoryInfo(dr("Path"))
                                        drFldStruct("FOLDERCREATEDATE") = .CreationTime
                                        drFldStruct("FOLDERMODIFIEDDATE") = .LastWriteTime
                                        drFldStruct("FOLDERACCESSEDDATE") = DBNull.Value
                                    End With
                                End If
                            Catch ex As Exception
                                WriteLog(ex.ToString())
                                If show_error Then
                                    MsgBox(ex.ToString)
                                End If
                            End Try
                        Else
                            ' When the original system dates are not kept, only the modified date
                            ' is taken from disk and the created and accessed dates stay null.
                            Try
                                With New DirectoryInfo(dr("Path"))
                                    drFldStruct("FOLDERCREATEDATE") = DBNull.Value
                                    drFldStruct("FOLDERMODIFIEDDATE") = .LastWriteTime
                                    drFldStruct("FOLDERACCESSEDDATE") = DBNull.Value
                                End With
                            Catch ex As Exception
                                WriteLog(ex.ToString())
                                If show_error Then
                                    MsgBox(ex.ToString)
                                End If
                            End Try
                        End If

                        dsFile.Tables("FolderStructure").Rows.Add(drFldStruct)
                        'File Or Folder from left tree

                    ElseIf dr("FileFolder") = "DF" Or dr("FileFolder") = "FF" Then


                        ' "DF" and "FF" share this branch and differ only in size and parent
                        ' paths: a "DF" row is filed under the fixed parent "\File" for both
                        ' ParentFolderPath and ParentFolderIDPath, while an "FF" row uses its Dir
                        ' and DirID.
                        drContainer = dsFile.Tables("Container").NewRow
                        If dr("FileFolder") = "DF" Then
                            ' FileLen reads the size from disk, so a missing or unreadable file
                            ' throws here and, with no inner handler, ends the whole loop through
                            ' the outer Catch.
                            drContainer("FileSize") = FileLen(dr("Path").ToString())
                            drContainer("ParentFolderPath") = "\File"
                            drContainer("ParentFolderIDPath") = "\File"
                        ElseIf dr("FileFolder") = "FF" Then
                            drContainer("FileSize") = FileLen(dr("Path").ToString())
                            drContainer("ParentFolderPath") = dr("Dir").ToString()
                            drContainer("ParentFolderIDPath") = dr("DirID").ToString()
                        End If
                        drContainer("FileId") = ""
                        drContainer("FileName") = dr("Name").ToString()
                        drContainer("FolderId") = strFolderHeader 'Parent FolderId
                        drContainer("VersionNote") = txtVersionNote.Text.Trim()

                        drContainer("SFilepath") = dr("Path").ToString
                        drContainer("DestinationFilePath") = strFullParentIDPath.ToString
                        drContainer("FileFolder") = dr("FileFolder").ToString()

                        ' Same first-match lookup by DirID or Dir as for "EF" rows.
                        Dim drFl() As DataRow = (From Rows In PropProf.dsFl_Prof.Tables("FileDetails")
                                               Where Rows.Field(Of String)("PATHID") = dr("DirID").ToString() _
                                               Or Rows.Field(Of String)("PATH") = dr("Dir").ToString() _
                                                Select Rows).ToArray()
                        If drFl.Count > 0 Then
                            drContainer("filedesc") = drFl(0)("DESC")
                            drContainer("SectionID") = drFl(0)("SECTION")
                            ' OCR_FLAG is only set inside this match block. The test is on the
                            ' upper-cased full path, so "C:\Scan\a.pdf" becomes "C:\SCAN\A.PDF",
                            ' ends with "PDF" and gets OCR.Import; "a.docx" gets OCR.OtherThanPDF.
                            drContainer("OCR_FLAG") = IIf(dr("Path").ToString().ToUpper().EndsWith("PDF"), OCR.Import, OCR.OtherThanPDF)
                            drContainer("PROFID") = drFl(0)("PROFILEID")
                        End If

                        Dim thumbNail As Integer = 0
                        Dim imageBytes As Byte()

                        ' Builds a thumbnail of WT by HT from the file; thumbNail starts at 0 and
                        ' its value after the call is used as the page count below. A Nothing
                        ' result is stored as DBNull.
                        imageBytes = CreateThumbnailNew(dr("Path").ToString(), WT, HT, thumbNail, 1)
                        If imageBytes IsNot Nothing Then
                            drContainer("Thumbnail") = imageBytes
                        Else
                            drContainer("Thumbnail") = DBNull.Value
                        End If

                        ' Only names ending in PDF, TIF or TIFF, compared without case, keep that
                        ' page count; every other file stores 0.
                        If dr("Name").ToString.EndsWith("PDF", StringComparison.OrdinalIgnoreCase) OrElse _
                        dr("Name").ToString.EndsWith("TIF", StringComparison.OrdinalIgnoreCase) OrElse _
                        dr("Name").ToString.EndsWith("TIFF", StringComparison.OrdinalIgnoreCase) Then
                            drContainer("PageCount") = thumbNail
                        Else
                            drContainer("PageCount") = 0
                        End If

                        ' Same date rules as for "EF" folders, but read through FileInfo; an error
                        ' is logged and the row is still added.
                        If chkOriSystem.Checked Then
                            Try
                                If dr("CreatedDate") IsNot DBNull.Value Then
                                    drContainer("FILECREATEDDATE") = dr("CreatedDate")
                                    drContainer("FILEMODIFIEDDATE") = dr("CreatedDate")
                                    drContainer("FILEACCESSEDDATE") = dr("CreatedDate")
                                Else
                                    With New FileInfo(dr("Path"))
                                        drContainer("FILECREATEDDATE") = .CreationTime
                                        drContainer("FILEMODIFIEDDATE") = .LastWriteTime
                                        drContainer("FILEACCESSEDDATE") = DBNull.Value
                                    End With
                                End If
                            Catch ex As Exception
                                WriteLog(ex.ToString())
                                If show_error Then
                                    MsgBox(ex.ToString)
                                End If
                            End Try
                        Else
                            ' Without original system dates, only the file's last-write time is
                            ' stored.
                            Try
                                With New FileInfo(dr("Path"))
                                    drContainer("FILECREATEDDATE") = DBNull.Value
                                    drContainer("FILEMODIFIEDDATE") = .LastWriteTime
                                    drContainer("FILEACCESSEDDATE") = DBNull.Value
                                End With
                            Catch ex As Exception
                                WriteLog(ex.ToString())
                                If show_error Then
                                    MsgBox(ex.ToString)
                                End If
                            End Try
                        End If

                        ' The container row is added after thumbnail, page count and dates are
                        ' filled, so one that failed to read dates still appears.
                        dsFile.Tables("Container").Rows.Add(drContainer)

                        ' Called once per file row, after its thumbnail has been made and its row
                        ' added.
                        ReleaseGDPImage()

                    Else

                        ' Any FileFolder code other than "EF", "DF" or "FF" (for example "F") is
                        ' treated as a plain folder and given both parent path columns.
                        drFldStruct = dsFile.Tables("FolderStructure").NewRow
                        drFldStruct("ParentFolderPath") = dr("Dir").ToString()
                        drFldStruct("ParentFolderIDPath") = dr("DirID").ToString()

                        ' Same first-match FileDetails lookup; with no match, folderdesc,
                        ' SectionID and PROFID stay unset.
                        Dim drFldProp() As DataRow = (From Rows In PropProf.dsFl_Prof.Tables("FileDetails")
                                                  Where Rows.Field(Of String)("PATHID") = dr("DirID").ToString() _
                                                   Or Rows.Field(Of String)("PATH") = dr("Dir").ToString() _
                                                   Select Rows).ToArray()

                        If drFldProp.Count > 0 Then
                            drFldStruct("folderdesc") = drFldProp(0)("DESC")
                            drFldStruct("SectionID") = drFldProp(0)("SECTION")
                            drFldStruct("PROFID") = drFldProp(0)("PROFILEID")
                        End If


                        ' Continues the same counter used by "EF" rows, so FolderIds stay unique
                        ' across both kinds of folder row.
                        drFldStruct("FolderId") = intcount
                        drFldStruct("FolderName") = dr("Name").ToString()

                        drFldStruct("FolderHeader") = strFolderHeader 'Parent FolderId
                        drFldStruct("SFolderpath") = dr("Path").ToString
                        drFldStruct("DestinationFolderPath") = strFullParentIDPath.ToString
                        drFldStruct("FileFolder") = dr("FileFolder").ToString()
                        intcount = intcount + 1

                        ' Plain folders never use a CreatedDate from the source row: with
                        ' chkOriSystem checked all three times, access time included, come from
                        ' disk.
                        If chkOriSystem.Checked Then
                            Try
                                With New DirectoryInfo(dr("Path"))
                                    drFldStruct("FOLDERCREATEDATE") = .CreationTime
                                    drFldStruct("FOLDERMODIFIEDDATE") = .LastWriteTime
                                    drFldStruct("FOLDERACCESSEDDATE") = .LastAccessTime
                                End With
                            Catch ex As Exception
                                WriteLog(ex.ToString())
                                If show_error Then
                                    MsgBox(ex.ToString)
                                End If
                            End Try
                        Else
                            ' Unchecked, only the modified time is stored, as in the other
                            ' branches.
                            Try
                                With New DirectoryInfo(dr("Path"))
                                    drFldStruct("FOLDERCREATEDATE") = DBNull.Value
                                    drFldStruct("FOLDERMODIFIEDDATE") = .LastWriteTime
                                    drFldStruct("FOLDERACCESSEDDATE") = DBNull.Value
                                End With
                            Catch ex As Exception
                                WriteLog(ex.ToString())
                                If show_error Then
                                    MsgBox(ex.ToString)
                                End If
                            End Try
                        End If

                        dsFile.Tables("FolderStructure").Rows.Add(drFldStruct)

                    End If
                End If
            Next
        Catch ex As Exception
            ' Reached for any error not caught inside a branch, including a failing FileLen or a
            ' failing lookup; rows already added stay in dsFile.
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies property values for each source row into FolderProperties or FileProperties, keyed by
    ''' the row's Path in SFolderPath or SFilePath, the same value FillContainer writes to
    ''' SFolderpath and SFilepath.
    ''' </summary>
    Private Sub FillProperty()
        Try

            Dim drProp As DataRow

            For Each dr As DataRow In dsTree.Tables("source").Rows
                ' A DBNull Path turns into "" through ToString and is skipped; unlike
                ' FillContainer, a Path of only spaces is not trimmed and passes.
                If Not dr("Path") Is Nothing AndAlso Not dr("Path").ToString() = "" Then
                    ' Only "F" and "EF" rows get folder properties and only "FF" and "DF" rows get
                    ' file properties; any other code adds nothing here.
                    If dr("FileFolder") = "F" Or dr("FileFolder") = "EF" Then

                        ' Matches Properties rows whose SPATH or PATHID equals either the row's
                        ' Dir or its Path, limited to the folder profile. Example: a folder row
                        ' with Dir "C:\A" and Path "C:\A\B" picks up properties saved for either
                        ' folder. A null PROFILEID makes Field(Of Integer) throw, ending the loop
                        ' through the outer Catch.
                        Dim drLftProp() As DataRow = (From Rows In PropProf.dsFl_Prof.Tables("Properties")
                                                       Where (Rows.Field(Of String)("SPATH") = dr("Dir").ToString() _
                                                       Or Rows.Field(Of String)("PATHID") = dr("Dir").ToString() _
                                                       Or Rows.Field(Of String)("SPATH") = dr("Path").ToString() _
                                                       Or Rows.Field(Of String)("PATHID") = dr("Path").ToString()) _
                                                       And Rows.Field(Of Integer)("PROFILEID") = Profile.Folder _
                                                        Select Rows).ToArray()

                        ' Every match is copied, not only the first, so one source row can add
                        ' several property rows, and rows sharing a Dir each get a copy of that
                        ' folder's properties.
                        If drLftProp.Count() > 0 Then
                            For Each drP In drLftProp

                                drProp = dsFile.Tables("FolderProperties").NewRow
                                drProp("PropertyId") = drP("PROPERTYID")
                                drProp("PropertyValue") = drP("PROPERTYVALUE")
                                drProp("SFolderPath") = dr("Path")
                                drProp("ParentFolderPath") = dr("Dir")
                                dsFile.Tables("FolderProperties").Rows.Add(drProp)
                            Next

                        End If

                    ElseIf dr("FileFolder") = "FF" Or dr("FileFolder") = "DF" Then

                        ' Same four-way path match as for folders, but limited to the file
                        ' profile.
                        Dim drFltProp() As DataRow = (From Rows In PropProf.dsFl_Prof.Tables("Properties")
                                                       Where (Rows.Field(Of String)("SPATH") = dr("Dir").ToString() _
                                                       Or Rows.Field(Of String)("PATHID") = dr("Dir").ToString() _
                                                       Or Rows.Field(Of String)("SPATH") = dr("Path").ToString() _
                                                       Or Rows.Field(Of String)("PATHID") = dr("Path").ToString()) _
                                                       And Rows.Field(Of Integer)("PROFILEID") = Profile.File _
                                                        Select Rows).ToArray()

                        ' Each matched property becomes a FileProperties row tied to the file's
                        ' own path and its parent folder.
                        If drFltProp.Count() > 0 Then

                            For Each drP In drFltProp

                                drProp = dsFile.Tables("FileProperties").NewRow
                                drProp("PropertyId") = drP("PROPERTYID")
                                drProp("PropertyValue") = drP("PROPERTYVALUE")
                                drProp("SFilePath") = dr("Path")
                                drProp("ParentFolderPath") = dr("Dir")
                                dsFile.Tables("FileProperties").Rows.Add(drProp)

                            Next

                        End If

                    End If
                End If

            Next
        Catch ex As Exception
            ' Property rows added before the failure are kept.
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads profiles and then sections in one guarded call, using MessageBox.Show instead of
    ''' MsgBox for the error.
    ''' </summary>
    Friend Sub GET_PROFILE_SECTION()
        Try
            ' If GetProfile throws, GetSection is skipped, because both share this one Try block.
            GetProfile()
            GetSection()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
