' Copies a stored folder template into the live folder tree. Starting from one template header,
' each child template row becomes either a new file or a new folder under the given parent folder.
' Rows whose FILEFOLDERID starts with "TF" are files: their stored bytes are written to the temp
' folder, registered through NEWFILE, uploaded over mySocket and linked back to their template
' row. Every other row becomes a folder through NEWFOLDER, is linked the same way, and then has
' its own children built by a recursive call, so the template subtree is rebuilt depth first. Each
' procedure call takes parallel ArrayLists that must stay index-aligned, and the code relies on
' objDB, mySocket, strUserId, WT, HT and show_error.
Imports OpenVault
Imports GalbeRio.ModMain
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports DevExpress.XtraEditors
Imports System.Drawing.Printing
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports DevExpress.XtraNavBar
Imports GdPicture
Imports DevExpress.XtraBars.Helpers

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "V4 Folder Template "

    ''' <summary>
    ''' Builds the children of template row strFileFolderId under the real folder strParentFolderID,
    ''' and recurses for each folder it creates. Each level runs in its own Try, so a failure inside
    ''' a subfolder's call ends only that call and the caller's loop goes on with its next row. A
    ''' failure at this level ends the rest of this level's rows, and rows already inserted stay in
    ''' the database.
    ''' </summary>
    Private Sub InsertTemplateSubFolder(ByVal strFileFolderId As String, ByVal strParentFolderID As String)
        Try

            Dim dsSub As New DataSet

            Dim strNewFileFolderId As String

            ' Child rows are those whose FOLDERHEADER equals the template id, read in FILEFOLDERID
            ' order. The id is embedded in the SQL text with each single quote doubled, so a name
            ' such as O'Neil becomes O''Neil inside the literal.
            objDB.cmdDataset("select * from FOLDERTEMPLATESTRUCTURE WHERE FOLDERHEADER ='" & strFileFolderId.Replace("'", "''") & "' order by FILEFOLDERID", dsSub, "FolderTemplate")


            ' A template node with no children ends the recursion here.
            If dsSub.Tables("FolderTemplate").Rows.Count = 0 Then Exit Sub
            Dim TempCounter As Integer
            For TempCounter = 0 To dsSub.Tables("FolderTemplate").Rows.Count - 1
                ' The "TF" prefix on the template row id decides between the file path (NEWFILE
                ' and upload) and the folder path (NEWFOLDER and recursion).
                If dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERID").ToString.StartsWith("TF") Then
                    Dim arr As New System.Text.ASCIIEncoding()
                    Dim temp As String = arr.GetString(dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILECONTENT"))
                    Dim data As Byte() = dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILECONTENT")
                    ' The name check applies only to names that contain a dot. Such a name is
                    ' rejected when Checkstring reports a hit for the listed characters or when
                    ' the trimmed name begins with a dot. A rejected row shows a message and is
                    ' skipped before any file is written or any database row is created.
                    If InStr(dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERNAME").ToString, ".") > 0 AndAlso (Checkstring(dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERNAME"), "\/:*?<>|") OrElse dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERNAME").ToString.Trim.StartsWith(".")) Then
                        XtraMessageBox.Show(Message("A62") & ControlChars.CrLf & "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Continue For
                    End If
                    ' The stored bytes are written to the user's temp folder under the template
                    ' file name, replacing any file already there with that name. Both the size
                    ' and the upload below read this copy, so it must exist before the parameter
                    ' lists are built.
                    System.IO.File.WriteAllBytes(System.IO.Path.GetTempPath & dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERNAME"), dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILECONTENT"))
                    ' The temp copy is given Normal attributes so that it can later be deleted.
                    System.IO.File.SetAttributes(System.IO.Path.GetTempPath & dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERNAME"), IO.FileAttributes.Normal)
                    ' These six lists are parallel: position i of fList, vList, vTypeArr,
                    ' isIdentityCol and vSizeArr all describe one NEWFILE parameter. outList
                    ' receives the output values. Every field below adds exactly one entry to each
                    ' of the five input lists, and any new field must do the same, or names,
                    ' values, types and sizes will shift.
                    Dim fList As New ArrayList
                    Dim vList As New ArrayList
                    Dim vTypeArr As New ArrayList
                    Dim outList As New ArrayList
                    Dim isIdentityCol As New ArrayList
                    Dim vSizeArr As New ArrayList

                    ' Every parameter is tagged 1 in vTypeArr except FILEID, which is tagged 3 and
                    ' read back from outList after the call. isIdentityCol carries the SqlDbType
                    ' for each parameter.
                    fList.Add("OPERATION")
                    vList.Add("IMPORT")
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.VarChar)
                    vSizeArr.Add(10)


                    fList.Add("FILE_STATUS")
                    vList.Add("NEWFILE")
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.VarChar)
                    vSizeArr.Add(10)

                    fList.Add("SRCFLID")
                    vList.Add(DBNull.Value)
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.Char)
                    vSizeArr.Add(10)

                    fList.Add("FID")
                    ' FID ties the new file to the real parent folder, not to the template header.
                    vList.Add(strParentFolderID)
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.Char)
                    vSizeArr.Add(10)


                    fList.Add("FNAME")
                    vList.Add(dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERNAME"))
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.NVarChar)
                    vSizeArr.Add(255)

                    fList.Add("FDESC")
                    Dim filedesc As String = String.Empty

                    vList.Add(DBNull.Value)
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.NVarChar)
                    vSizeArr.Add(500)

                    fList.Add("FSIZE")
                    ' FSIZE is the byte length of the temp copy just written, so it always matches
                    ' the bytes that will be uploaded.
                    vList.Add(FileLen(System.IO.Path.GetTempPath & dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERNAME")))
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.Float)
                    vSizeArr.Add(8)

                    fList.Add("UID")
                    vList.Add(strUserId)
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.Char)
                    vSizeArr.Add(6)

                    fList.Add("vernote")
                    vList.Add(DBNull.Value)
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.NVarChar)
                    vSizeArr.Add(255)

                    fList.Add("THUMBNAIL")
                    Dim pgCount As Integer = 0
                    ' The thumbnail is built from the temp copy. pgCount starts at 0, and whatever
                    ' value it holds after this call is what gets stored as PAGECOUNT.
                    Dim yy As Byte() = CreateThumbnailNew(System.IO.Path.GetTempPath & "\" & dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERNAME").ToString, WT, HT, pgCount, 1)

                    ' With no thumbnail the value is DBNull and the declared size is 0. Otherwise
                    ' the size is the byte count; for example, a 3,500-byte image is sent with
                    ' size 3500.
                    If Not yy Is Nothing Then
                        vList.Add(yy)
                        vSizeArr.Add(yy.Length)
                    Else
                        vList.Add(DBNull.Value)
                        vSizeArr.Add(0)
                    End If

                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.VarBinary)

                    fList.Add("NOTES")
                    vList.Add(DBNull.Value)
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.NVarChar)
                    vSizeArr.Add(0)

                    fList.Add("LINKTO")
                    vList.Add(DBNull.Value)
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.Char)
                    vSizeArr.Add(10)

                    fList.Add("PAGECOUNT")
                    vList.Add(pgCount)
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.Int)
                    vSizeArr.Add(4)

                    fList.Add("OCRFLAG")
                    vList.Add(0)
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.SmallInt)
                    vSizeArr.Add(2)

                    fList.Add("SECTIONID")
                    vList.Add("")
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.Char)
                    vSizeArr.Add(10)

                    ' The parent folder's SECURITYID and AUDITID are fetched only when this row
                    ' inherits one of them. The old PARENTSETTING table is dropped first so that
                    ' each row reads fresh values rather than rows left from an earlier row.
                    If dsSub.Tables("FolderTemplate").Rows(TempCounter)("ApplyParentSecurity") = True Or dsSub.Tables("FolderTemplate").Rows(TempCounter)("ApplyParentAudit") = True Then
                        If dsSub.Tables.Contains("PARENTSETTING") Then
                            dsSub.Tables.Remove("PARENTSETTING")
                        End If
                        objDB.cmdDataset("Select SECURITYID,AUDITID from FOLDERSTRUCTURE WHERE FOLDERID = '" & strParentFolderID.Replace("'", "''") & "'", dsSub, "PARENTSETTING")
                    End If

                    fList.Add("SEID")
                    ' Inheriting security takes the first PARENTSETTING row; otherwise the
                    ' template row's own SECURITYID is used. The audit id below follows the same
                    ' rule.
                    If dsSub.Tables("FolderTemplate").Rows(TempCounter)("ApplyParentSecurity") = True Then
                        vList.Add(dsSub.Tables("PARENTSETTING").Rows(0)("SECURITYID").ToString)
                    Else
                        vList.Add(dsSub.Tables("FolderTemplate").Rows(TempCounter)("SECURITYID").ToString)
                    End If
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.Char)
                    vSizeArr.Add(10)


                    fList.Add("ATID")
                    If dsSub.Tables("FolderTemplate").Rows(TempCounter)("ApplyParentAudit") = True Then
                        vList.Add(dsSub.Tables("PARENTSETTING").Rows(0)("AUDITID").ToString)
                    Else
                        vList.Add(dsSub.Tables("FolderTemplate").Rows(TempCounter)("AUDITID").ToString)
                    End If
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.Char)
                    vSizeArr.Add(10)


                    fList.Add("USERPROFILEDECISION")
                    vList.Add("")
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.Char)
                    vSizeArr.Add(10)

                    ' PropertyTable is rebuilt for every row, so the property lists below hold
                    ' only this template row's properties.
                    If dsSub.Tables.Contains("PropertyTable") Then
                        dsSub.Tables.Remove("PropertyTable")
                    End If
                    objDB.cmdDataset("select FF.FILEFOLDERID AS FolderFileID,FP.PropertyID,FP.PropertyValue,FP.PROFILEID " & _
                               " from FOLDERTEMPLATEPROPERTIES FP,FOLDERTEMPLATESTRUCTURE FF WHERE FF.FILEFOLDERID = FP.FILEFOLDERID AND FF.FILEFOLDERID ='" & dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERID").ToString.Replace("'", "''") & "'", dsSub, "PropertyTable")
                    Dim pIDs As String = ""
                    Dim pValues As String = ""
                    Dim pTempValues As String = String.Empty
                    If dsSub.Tables("PropertyTable").Rows.Count > 0 Then
                        ' Property ids are joined with a trailing comma, and values are joined
                        ' with a trailing ChrW(352). pTempValues collects only the separators. For
                        ' example, rows (P1,"A") and (P2,"B") give pIDs "P1,P2," and pValues
                        ' "A"+sep+"B"+sep, while pTempValues is sep+sep.
                        For cnt2 As Integer = 0 To dsSub.Tables("PropertyTable").Rows.Count - 1
                            If pIDs = "" Then
                                pIDs = dsSub.Tables("PropertyTable").Rows(cnt2)("PropertyID") & ","
                                pValues = dsSub.Tables("PropertyTable").Rows(cnt2)("PropertyValue") & ChrW(352)
                                pTempValues = ChrW(352)
                            Else
                                pIDs = pIDs & dsSub.Tables("PropertyTable").Rows(cnt2)("PropertyID") & ","
                                pValues = pValues & dsSub.Tables("PropertyTable").Rows(cnt2)("PropertyValue") & ChrW(352)
                                pTempValues = pTempValues & ChrW(352)
                            End If
                        Next
                    End If

                    fList.Add("PROFILEID")
                    ' The profile id comes from the first property row only. With no property
                    ' rows, PROFILEID is sent as DBNull.
                    If dsSub.Tables("PropertyTable").Rows.Count > 0 Then
                        vList.Add(dsSub.Tables("PropertyTable").Rows(0)("PROFILEID").ToString)
                    Else
                        vList.Add(DBNull.Value)
                    End If

                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.Char)
                    vSizeArr.Add(6)

                    fList.Add("PROPERTYIDS")
                    If pIDs <> "" Then
                        vList.Add(pIDs)
                    Else
                        vList.Add(DBNull.Value)
                    End If
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.VarChar)
                    vSizeArr.Add(1000)

                    fList.Add("PROPERTYVALS")
                    ' pValues equals pTempValues only when every value contributed nothing but its
                    ' separator. In that case PROPERTYVALS is sent as DBNull instead of a string
                    ' of bare separators; with no rows at all, both strings are empty and the
                    ' result is also DBNull.
                    If pTempValues = pValues Then
                        vList.Add(DBNull.Value)
                    Else
                        vList.Add(pValues)
                    End If

                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.VarChar)
                    vSizeArr.Add(1000)

                    fList.Add("CREATEDDATE")
                    vList.Add(DBNull.Value)
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.DateTime)
                    vSizeArr.Add(8)

                    fList.Add("MODIFIEDDATE")
                    vList.Add(DBNull.Value)
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.DateTime)
                    vSizeArr.Add(8)

                    fList.Add("ACCESSEDDATE")
                    vList.Add(DBNull.Value)
                    vTypeArr.Add(1)
                    isIdentityCol.Add(SqlDbType.DateTime)
                    vSizeArr.Add(8)

                    ' FILEID is the only parameter tagged 3. Its DBNull is just a placeholder, and
                    ' the id produced by NEWFILE comes back as the first element of outList.
                    fList.Add("FILEID")
                    vList.Add(DBNull.Value)
                    vTypeArr.Add(3)
                    isIdentityCol.Add(SqlDbType.Char)
                    vSizeArr.Add(10)

                    ' NEWFILE must run before the upload, because the new file id is used in both
                    ' the upload header and the storage path.
                    objDB.storeProcedureNonQuery("NEWFILE", fList, vList, vTypeArr, outList, isIdentityCol, vSizeArr)
                    ' The new file id is used for the storage path lookup, the upload message and
                    ' the template link below.
                    strNewFileFolderId = outList(0).ToString

                    ' The lists are emptied after the call, so nothing from this row can carry
                    ' into the next one.
                    fList.Clear()
                    vList.Clear()
                    vTypeArr.Clear()
                    outList.Clear()
                    isIdentityCol.Clear()
                    vSizeArr.Clear()

                    ' The size is read again from the temp copy for the upload header; it is the
                    ' same file measured for FSIZE.
                    Dim fsize As Long = FileLen(System.IO.Path.GetTempPath & dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERNAME"))
                    '''Starts New Checkin Stuff

                    Dim SourceFilePath As String = ZenvaVan.MainModule.GetPath(strNewFileFolderId, "N")
                    ' GetPath returns segments joined by ">". Only the first segment is used here,
                    ' reduced to its directory.
                    Dim split() As String = SourceFilePath.Split(">")
                    Dim SourcePath As String = System.IO.Path.GetDirectoryName(split(0))

                    ' InStr returns 0 only when there is no dot. The extension segment applies only
                    ' to names that contain a dot; names that fail the name check were skipped at
                    ' the top of the loop.
                    If InStr(dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERNAME"), ".") Then
                        ' The upload header is "UPL5", then the new id with the name's last
                        ' extension, then size, directory and a trailing ">". For example, id
                        ' F000000123, name report.v2.pdf and size 2048 give
                        ' "UPL5F000000123.pdf>2048>" followed by the directory and ">".
                        mySocket.SendMessage(mySocket.clientsocket, "UPL5" & strNewFileFolderId.ToString & dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERNAME").ToString.Substring(dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERNAME").ToString.LastIndexOf(".")) & ">" & fsize & ">" & SourcePath & ">")

                    Else
                        ' A name without a dot sends the id with no extension, in the form "UPL5"
                        ' id ">" size ">" directory ">".
                        mySocket.SendMessage(mySocket.clientsocket, "UPL5" & strNewFileFolderId.ToString & ">" & fsize & ">" & SourcePath & ">")

                    End If

                    ' The header is sent first, then the local source path is set, and only then
                    ' is uploadfile called to transfer the temp copy.
                    mySocket.strSourcePhysicalPath = System.IO.Path.GetTempPath & dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERNAME")

                    ' The temp copy is deleted only when uploadfile returns True. When it returns
                    ' False, the copy stays in the temp folder. Any error while deleting is caught
                    ' and ignored, so it cannot stop the loop.
                    If mySocket.uploadfile() = False Then
                    Else
                        Try
                            System.IO.File.SetAttributes(System.IO.Path.GetTempPath & dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERNAME"), IO.FileAttributes.Normal)
                            System.IO.File.Delete(System.IO.Path.GetTempPath & dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERNAME"))
                        Catch ex As Exception

                        End Try
                    End If
                    '''Ends New Checkin Stuff

                    fList = New ArrayList
                    ' NEW_FOLDERTEMPLATEASSIGN records which template row produced the new file.
                    ' The upload's outcome does not decide whether this link is written.
                    vList = New ArrayList
                    fList.Add("FILEFOLDERID")
                    vList.Add(strNewFileFolderId)
                    fList.Add("FILEFOLDERTEMPLATEID")
                    vList.Add(dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERID").ToString)
                    objDB.storeProcedureNonQuery("NEW_FOLDERTEMPLATEASSIGN", fList, vList)
                    fList.Clear()
                    vList.Clear()
                Else
                    ' This is the folder branch, with its own parallel lists: FList, VList,
                    ' fTypeArr, isIdentCol and fSizeArr must each gain one entry per NEWFOLDER
                    ' parameter, and outIdList receives the output.
                    Dim FList As New ArrayList
                    Dim VList As New ArrayList
                    Dim fTypeArr As New ArrayList
                    Dim outIdList As New ArrayList
                    Dim isIdentCol As New ArrayList
                    Dim fSizeArr As New ArrayList
                    FList.Add("OPERATION")
                    VList.Add("IMPORT")
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.VarChar)
                    fSizeArr.Add(10)

                    FList.Add("FOLDER_STATUS")
                    VList.Add("NEWFOLDER")
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.VarChar)
                    fSizeArr.Add(10)


                    FList.Add("SRCFID")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.Char)
                    fSizeArr.Add(10)

                    FList.Add("UID")
                    VList.Add(strUserId)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.Char)
                    fSizeArr.Add(6)

                    FList.Add("FHEAD")
                    ' FHEAD places the new folder under the real parent folder passed in by the
                    ' caller.
                    VList.Add(strParentFolderID)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.Char)
                    fSizeArr.Add(10)

                    FList.Add("FNAME")
                    VList.Add(dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERNAME"))
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.NVarChar)
                    fSizeArr.Add(250)

                    FList.Add("FDESC")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.NVarChar)
                    fSizeArr.Add(500)

                    FList.Add("SECTIONID")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.Char)
                    fSizeArr.Add(10)

                    FList.Add("GTID")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.Char)
                    fSizeArr.Add(10)

                    ' Folders can also inherit the parent's profile, so this query adds PROFILEID.
                    ' It runs only when at least one of the three inherit flags is set, and the
                    ' stale PARENTSETTING table is dropped first.
                    If dsSub.Tables("FolderTemplate").Rows(TempCounter)("ApplyParentProfile") = True Or dsSub.Tables("FolderTemplate").Rows(TempCounter)("ApplyParentSecurity") = True Or dsSub.Tables("FolderTemplate").Rows(TempCounter)("ApplyParentAudit") = True Then
                        If dsSub.Tables.Contains("PARENTSETTING") Then
                            dsSub.Tables.Remove("PARENTSETTING")
                        End If
                        objDB.cmdDataset("Select SECURITYID,AUDITID,PROFILEID from FOLDERSTRUCTURE WHERE FOLDERID = '" & strParentFolderID.Replace("'", "''") & "'", dsSub, "PARENTSETTING")
                    End If

                    FList.Add("SEID")
                    ' Inheriting security reads the first PARENTSETTING row; otherwise the
                    ' template row's SECURITYID is used. PFID and ATID below follow the same
                    ' pattern.
                    If dsSub.Tables("FolderTemplate").Rows(TempCounter)("ApplyParentSecurity") = True Then
                        VList.Add(dsSub.Tables("PARENTSETTING").Rows(0)("SECURITYID").ToString)
                    Else
                        VList.Add(dsSub.Tables("FolderTemplate").Rows(TempCounter)("SECURITYID").ToString)
                    End If
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.Char)
                    fSizeArr.Add(10)

                    FList.Add("SEFLAG")
                    ' SEFLAG, PFFLAG and ATFLAG are always sent as True for template folders,
                    ' while ALERTFLAG is always False.
                    VList.Add(True)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.Bit)
                    fSizeArr.Add(1)

                    FList.Add("RIGHTVALUE")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.VarChar)
                    fSizeArr.Add(1000)

                    FList.Add("USERVALUE")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.VarChar)
                    fSizeArr.Add(1000)

                    FList.Add("PFID")
                    If dsSub.Tables("FolderTemplate").Rows(TempCounter)("ApplyParentProfile") = True Then
                        VList.Add(dsSub.Tables("PARENTSETTING").Rows(0)("PROFILEID").ToString)
                    Else
                        VList.Add(dsSub.Tables("FolderTemplate").Rows(TempCounter)("PROFILEID").ToString)
                    End If
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.Char)
                    fSizeArr.Add(10)

                    FList.Add("PROFILEVALUE")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.VarChar)
                    fSizeArr.Add(1000)

                    FList.Add("DEFAULTVALUE")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.VarChar)
                    fSizeArr.Add(1000)

                    FList.Add("PFFLAG")
                    VList.Add(True)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.Bit)
                    fSizeArr.Add(1)

                    FList.Add("ATID")
                    If dsSub.Tables("FolderTemplate").Rows(TempCounter)("ApplyParentAudit") = True Then
                        VList.Add(dsSub.Tables("PARENTSETTING").Rows(0)("AUDITID").ToString)
                    Else
                        VList.Add(dsSub.Tables("FolderTemplate").Rows(TempCounter)("AUDITID").ToString)
                    End If
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.Char)
                    fSizeArr.Add(10)

                    FList.Add("ATFLAG")
                    VList.Add(True)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.Bit)
                    fSizeArr.Add(1)

                    FList.Add("AUDITVALUE")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.VarChar)
                    fSizeArr.Add(1000)

                    ' CustomiseTable holds this template folder's column settings from
                    ' FOLDERTEMPLATESETTING. It is dropped and refilled for each folder row.
                    If dsSub.Tables.Contains("CustomiseTable") Then
                        dsSub.Tables.Remove("CustomiseTable")
                    End If
                    objDB.cmdDataset("select  FS.FOLDERID AS FolTemplateID,propertyid,OrderId,USERID" & _
                                 " from FOLDERTEMPLATESETTING  FS,FOLDERTEMPLATESTRUCTURE FF WHERE FF.FILEFOLDERID = FS.FOLDERID AND FF.FILEFOLDERID ='" & dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERID").ToString.Replace("'", "''") & "'", dsSub, "CustomiseTable")

                    Dim totalcolumn As String = ""
                    Dim OrderIndex As String = ""
                    ' The two lists are built together in row order, so the i-th entry of
                    ' ORDERINDEX belongs to the i-th property id. For example, rows (P1,2) and
                    ' (P3,1) give "P1,P3," and "2,1,".
                    For cnt As Integer = 0 To dsSub.Tables("CustomiseTable").Rows.Count - 1
                        If totalcolumn = "" Then
                            totalcolumn = dsSub.Tables("CustomiseTable").Rows(cnt)("propertyid") & ","
                            OrderIndex = dsSub.Tables("CustomiseTable").Rows(cnt)("OrderId") & ","
                        Else
                            totalcolumn = totalcolumn & dsSub.Tables("CustomiseTable").Rows(cnt)("propertyid") & ","
                            OrderIndex = OrderIndex & dsSub.Tables("CustomiseTable").Rows(cnt)("OrderId") & ","
                        End If
                    Next

                    FList.Add("PROPERTYVALUES")
                    ' With no setting rows, both PROPERTYVALUES and ORDERINDEX are sent as DBNull.
                    If totalcolumn = "" Then
                        VList.Add(DBNull.Value)
                    Else
                        VList.Add(totalcolumn)
                    End If
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.VarChar)
                    fSizeArr.Add(1000)

                    FList.Add("ORDERINDEX")
                    If OrderIndex = "" Then
                        VList.Add(DBNull.Value)
                    Else
                        VList.Add(OrderIndex)
                    End If
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.VarChar)
                    fSizeArr.Add(1000)

                    If dsSub.Tables.Contains("PropertyTable") Then
                        dsSub.Tables.Remove("PropertyTable")
                    End If

                    ' This is the same property query and list building as in the file branch,
                    ' applied to the template folder row.
                    objDB.cmdDataset("select FF.FILEFOLDERID AS FolderFileID,FP.PropertyID,FP.PropertyValue,FP.PROFILEID " & _
                                " from FOLDERTEMPLATEPROPERTIES FP,FOLDERTEMPLATESTRUCTURE FF WHERE FF.FILEFOLDERID = FP.FILEFOLDERID AND FF.FILEFOLDERID ='" & dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERID").ToString.Replace("'", "''") & "'", dsSub, "PropertyTable")


                    Dim pIDs As String = ""
                    Dim pValues As String = ""
                    Dim pTempValues As String = String.Empty
                    If dsSub.Tables("PropertyTable").Rows.Count > 0 Then
                        For cnt2 As Integer = 0 To dsSub.Tables("PropertyTable").Rows.Count - 1
                            If pIDs = "" Then
                                pIDs = dsSub.Tables("PropertyTable").Rows(cnt2)("PropertyID") & ","
                                pValues = dsSub.Tables("PropertyTable").Rows(cnt2)("PropertyValue") & ChrW(352)
                                pTempValues = ChrW(352)
                            Else
                                pIDs = pIDs & dsSub.Tables("PropertyTable").Rows(cnt2)("PropertyID") & ","
                                pValues = pValues & dsSub.Tables("PropertyTable").Rows(cnt2)("PropertyValue") & ChrW(352)
                                pTempValues = pTempValues & ChrW(352)
                            End If
                        Next
                    End If

                    FList.Add("PROFILEID")
                    If dsSub.Tables("PropertyTable").Rows.Count > 0 Then
                        VList.Add(dsSub.Tables("PropertyTable").Rows(0)("PROFILEID").ToString)
                    Else
                        VList.Add(DBNull.Value)
                    End If

                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.Char)
                    fSizeArr.Add(6)

                    FList.Add("PROPERTYIDS")
                    If pIDs <> "" Then
                        VList.Add(pIDs)
                    Else
                        VList.Add(DBNull.Value)
                    End If
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.VarChar)
                    fSizeArr.Add(1000)

                    FList.Add("PROPERTYVALS")
                    ' As in the file branch, values made only of separators are sent as DBNull.
                    If pTempValues = pValues Then
                        VList.Add(DBNull.Value)
                    Else
                        VList.Add(pValues)
                    End If

                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.VarChar)
                    fSizeArr.Add(1000)

                    FList.Add("CREATEDDATE")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.DateTime)
                    fSizeArr.Add(8)

                    FList.Add("MODIFIEDDATE")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.DateTime)
                    fSizeArr.Add(8)

                    FList.Add("ACCESSEDDATE")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.DateTime)
                    fSizeArr.Add(8)

                    ' FOLDERID is tagged 2 rather than 1, and after NEWFOLDER runs the new
                    ' folder's id is read from outIdList(0).
                    FList.Add("FOLDERID")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(2)
                    isIdentCol.Add(SqlDbType.Char)
                    fSizeArr.Add(10)

                    FList.Add("ICONID")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.Int)
                    ' ICONID is sent as DBNull, declared Int with size 2.
                    fSizeArr.Add(2)

                    FList.Add("ALERTFLAG")
                    VList.Add(False)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.Bit)
                    fSizeArr.Add(1)

                    FList.Add("ALERTNAME")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.NVarChar)
                    fSizeArr.Add(250)


                    FList.Add("ALERTVALUE")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.VarChar)
                    fSizeArr.Add(1000)

                    FList.Add("FREQTYPE")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.VarChar)
                    fSizeArr.Add(20)

                    FList.Add("FREQDAY")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.VarChar)
                    fSizeArr.Add(10)

                    FList.Add("FREQTIME")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.VarChar)
                    fSizeArr.Add(10)

                    FList.Add("NOTES")
                    VList.Add(DBNull.Value)
                    fTypeArr.Add(1)
                    isIdentCol.Add(SqlDbType.NVarChar)
                    fSizeArr.Add(0)

                    ' NEWFOLDER must finish before the link and the recursion, because both use
                    ' the id it returns.
                    objDB.storeProcedureNonQuery("NEWFOLDER", FList, VList, fTypeArr, outIdList, isIdentCol, fSizeArr)
                    ' The new folder id becomes the parent for this template row's own children.
                    strNewFileFolderId = outIdList(0)
                    FList.Clear()
                    VList.Clear()
                    fTypeArr.Clear()
                    outIdList.Clear()
                    isIdentCol.Clear()
                    fSizeArr.Clear()

                    FList = New ArrayList
                    VList = New ArrayList
                    FList.Add("FILEFOLDERID")
                    VList.Add(strNewFileFolderId)
                    FList.Add("FILEFOLDERTEMPLATEID")
                    VList.Add(dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERID").ToString)
                    ' The template link is written before descending, so the folder is linked even
                    ' if building its children fails.
                    objDB.storeProcedureNonQuery("NEW_FOLDERTEMPLATEASSIGN", FList, VList)
                    FList.Clear()
                    VList.Clear()

                    ' The recursion uses the template row id as the next header and the new folder
                    ' id as the next parent. It ends at template rows that have no children.
                    InsertTemplateSubFolder(dsSub.Tables("FolderTemplate").Rows(TempCounter)("FILEFOLDERID").ToString, strNewFileFolderId)

                End If
            Next

        Catch ex As Exception
            ' The full exception text is always logged, and it is also shown in a message box when
            ' show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

End Class
End Namespace
