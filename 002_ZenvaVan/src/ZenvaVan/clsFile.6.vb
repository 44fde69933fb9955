' Builds the in-memory dsFile tables (Container, FolderStructure, FolderProperties,
' FileProperties) from database records, and also deletes stored file versions, finds drives of
' one type, and checks profile properties before an update. GetFolderFile walks a folder tree
' recursively. For each readable file it calls FillContainer, which adds file properties through
' FillContainerProperties, and for each folder it calls FillFolderStructureProperties. The methods
' share class-level state: objDB, dsFile, mySocket, strFolderHeaderID, strFolderHeaderIDPath,
' strSecurityID, strOwnerId and the profile flags strPPMsg, strUPDecision and blnPPUpdate.
' strFolderHeaderID must already hold the parent folder id before rows are added, because every
' new row copies it. Failures are written to the log, and only CheckProfileProperty passes its
' exception on to the caller.
Option Strict Off
Option Explicit On

Imports System.Management
Imports Microsoft.Win32
Imports System.IO
Imports System.IO.Path
Imports System.Security.Cryptography
Imports OpenVault
Imports GalbeRio


Namespace ZenvaVan
Partial Public Class clsFile

    ''' <summary>
    ''' Win32 call that takes a drive root string such as "C:\" and returns an integer drive type
    ''' code, which CheckDrives compares against.
    ''' </summary>
    Public Declare Function GetDriveType Lib "kernel32" Alias "GetDriveTypeA" (ByVal nDrive As String) As Integer

    ''' <summary>
    ''' FileID is matched against the first 10 characters of FileVersion.fileid. FillContainer
    ''' treats 10-character ids as files and 15-character ids as versions, so this removes every
    ''' version stored under one file. Each server copy is deleted first, then all the database rows
    ''' in one statement.
    ''' </summary>
    Private Shared Sub DeleteFileVersion(ByVal FileID As String, ByVal StrFileExtension As String)
        Dim oDataTable As DataTable
        Dim i As Integer
        Dim strDeletefile As String

        Try
            'File version delete on server
            oDataTable = objDB.cmdDataTable("select fileid, filepath from FileVersion where substring(fileid from 1 for 10)='" & Replace(FileID, "'", "''") & "'")

            For i = 0 To (oDataTable.Rows.Count - 1)

                ' The server path is the directory part of filepath plus "\", the version id and
                ' the extension. For example, filepath "D1\sub\a.doc" with fileid
                ' "ABCDEFGHIJ00002" and ".doc" gives "D1\sub\ABCDEFGHIJ00002.doc". If filepath has
                ' no backslash, its first 10 characters are used instead, and a shorter value
                ' throws into the handler.
                strDeletefile = oDataTable.Rows(i).Item("filepath").ToString.Substring(0, IIf(InStr(oDataTable.Rows(i).Item("filepath").ToString, "\") > 0, oDataTable.Rows(i).Item("filepath").ToString.LastIndexOf("\"), 10)) & "\" & oDataTable.Rows(i).Item("fileid") & StrFileExtension

                ' The delete request is sent only while both connection checks pass; otherwise the
                ' server file is left in place, but the database rows are still removed.
                If mySocket.clientsocket.Connected Then
                    If mySocket.IsSocketConnected(mySocket.clientsocket) Then
                        mySocket.SendMessage(mySocket.clientsocket, "DEL5" & strDeletefile & ">")
                        ' Each reply is read before the next request goes out, so the messages on
                        ' the socket stay paired with their requests.
                        mySocket.RecevieMessage()
                    End If
                End If
                'File version files server delete code END
            Next
            oDataTable.Dispose()
            ' This runs after the loop because the loop needs the rows this statement removes. An
            ' exception earlier in the method skips it.
            objDB.cmdExecuteNonQuery("delete from fileversion where substring(fileid from 1 for 10)='" & Replace(FileID, "'", "''") & "'")

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Stores the root of each logical drive whose type code is 5 into rmDrives, in enumeration
    ''' order, starting at index 0. rmDrives must be large enough to hold every match, or the
    ''' handler catches the index error. Slots after the last match keep whatever they held before.
    ''' </summary>
    Public Shared Sub CheckDrives()
        Dim strDrives() As String
        Dim lenDriveType As Integer
        Dim objEnum As System.Collections.IEnumerator
        Dim iIndex As Short

        Try
            strDrives = IO.Directory.GetLogicalDrives()
            objEnum = strDrives.GetEnumerator()
            iIndex = 0
            While objEnum.MoveNext
                lenDriveType = GetDriveType(CStr(objEnum.Current))

                Select Case lenDriveType
                    Case 5
                        rmDrives(iIndex) = CStr(objEnum.Current)
                        iIndex += 1
                End Select
            End While

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets blnPPUpdate, and may also set strPPMsg and strUPDecision, for the Container row at
    ''' intIndex. When an import or scan is running, or the row is neither a top-level "\File" entry
    ''' nor a "DF" row, blnPPUpdate simply becomes True. Otherwise CHECK_PROFILE_PROPERTY decides: a
    ''' zero result may prompt the user and clears the flag, while a nonzero result sets it.
    ''' </summary>
    Private Shared Sub CheckProfileProperty(ByVal intIndex As Integer)
        Dim spParam As ArrayList = New ArrayList
        Dim spParamValue As ArrayList = New ArrayList
        Dim spInParam, spInParamValue, spOutParamValue, spOutParam As ArrayList
        Dim strSrc As String
        Dim i_Profile As Short

        Try

            ' An import or scan skips the check entirely, so those paths never show a profile
            ' dialog.
            If blnImport = False And blnScan = False Then

                spInParam = New ArrayList
                spInParamValue = New ArrayList
                spOutParam = New ArrayList
                spOutParamValue = New ArrayList

                If dsFile.Tables("Container").Rows(intIndex).Item("ParentFolderPath") = "\File" OrElse dsFile.Tables("Container").Rows(intIndex).Item("FileFolder") = "DF" Then
                    strSrc = dsFile.Tables("Container").Rows(intIndex).Item("FileID").ToString

                    ' The four lists run in parallel, one entry per parameter: name, value, a
                    ' direction code (1 for the first three, 2 for FLG), SQL type and size. All
                    ' four must gain exactly one entry per parameter, or the positions fall out of
                    ' step.
                    spParam.Add("SOURCEID")
                    ' The source id is cut to its first 10 characters, so a 15-character version
                    ' id is checked as its base file.
                    spParamValue.Add(strSrc.Substring(0, 10))
                    spInParam.Add(1)
                    spOutParam.Add(SqlDbType.VarChar)
                    spOutParamValue.Add(15)

                    spParam.Add("DESTINATIONID")
                    ' The destination id is the last path segment, so "ROOT\F000000012" gives
                    ' "F000000012". A path without a backslash uses its first 10 characters.
                    If InStr(strDestPath, "\") <> 0 Then
                        spParamValue.Add(strDestPath.Substring(strDestPath.LastIndexOf("\") + 1))
                    Else
                        spParamValue.Add(strDestPath.Substring(0, 10))
                    End If
                    spInParam.Add(1)
                    spOutParam.Add(SqlDbType.VarChar)
                    spOutParamValue.Add(10)

                    spParam.Add("OPT")
                    spParamValue.Add(2)
                    spInParam.Add(1)
                    spOutParam.Add(SqlDbType.Int)
                    spOutParamValue.Add(4)

                    spParam.Add("FLG")
                    spParamValue.Add(System.DBNull.Value)
                    spInParam.Add(2)
                    spOutParam.Add(SqlDbType.Int)
                    spOutParamValue.Add(4)
                    ' spInParamValue starts empty, so the result read just below must be filled in
                    ' by this call.
                    objDB.storeProcedureNonQuery("CHECK_PROFILE_PROPERTY", spParam, spParamValue, spInParam, spInParamValue, spOutParam, spOutParamValue)

                    ' Zero from the procedure leads to the prompting branches below; any other
                    ' value sets blnPPUpdate True.
                    i_Profile = CShort(spInParamValue(0))

                    ' The first two characters of the source id choose the dialog. For any prefix
                    ' other than "FD" or "FL", blnPPUpdate keeps its previous value.
                    If strSrc.Substring(0, 2) = "FD" Then
                        If i_Profile = 0 Then
                            ' strPPMsg holds the user's first answer, so later rows in the same
                            ' batch do not ask again once it is set.
                            If strPPMsg = "" Then
                                ' Mode 1 of the dialog receives the parent folder path without its
                                ' leading backslash.
                                Dim frmOW As frmOWMessage = New frmOWMessage(dsFile.Tables("Container").Rows(intIndex).Item("ParentFolderPath").ToString.Substring(1), 1)
                                frmOW.ShowDialog()
                                strPPMsg = frmOW.GetRetValue
                                frmOW.Close()
                                ' Lets pending window messages run after the dialog closes and
                                ' before it is disposed.
                                System.Windows.Forms.Application.DoEvents()
                                frmOW.Dispose()
                            End If
                            blnPPUpdate = False
                        Else
                            blnPPUpdate = True
                        End If

                    ElseIf strSrc.Substring(0, 2) = "FL" Then

                        If i_Profile = 0 Then
                            'Here we are checking user has right or not. If he can create Profile then blnProfileCreationRight will be true otherwise false.
                            ' so blnProfileCreationRight this flag will be passed to form as a parameter.
                            If strPPMsg = "" OrElse strPPMsg = "No" OrElse strPPMsg = "Yes" Then
                                ' The right is checked against the destination id added to the
                                ' parameter list above, not against the source file.
                                If FileFolderRight(strSecurityID, strOwnerId, RIGHT.SETAVAILABLEPROFILE, spParamValue(1)) Then
                                    blnProfileCreationRight = True
                                Else
                                    blnProfileCreationRight = False
                                End If

                                Dim frmUP As frmOWMessage = New frmOWMessage(dsFile.Tables("Container").Rows(intIndex).Item("FileName"), 2)

                                frmUP.CreateProfile = blnProfileCreationRight
                                ' The previous decision is passed in and read back afterward, so a
                                ' choice made for one file carries over to the next prompt.
                                frmUP.UserProfileDecision = strUPDecision
                                frmUP.ShowDialog()
                                strPPMsg = frmUP.GetRetValue
                                strUPDecision = frmUP.UserProfileDecision
                                frmUP.Close()
                                System.Windows.Forms.Application.DoEvents()
                                frmUP.Dispose()
                            End If

                            blnPPUpdate = False
                        Else
                            blnPPUpdate = True
                            ' A zero-free result resets the stored decision to "1" for the next
                            ' file.
                            strUPDecision = "1"c
                        End If
                    End If
                Else
                    blnPPUpdate = True
                End If
            Else
                blnPPUpdate = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            ' Unlike the other methods here, this handler rethrows, so the caller sees the failure
            ' and must deal with blnPPUpdate, which may not have been set.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Recursively copies one folder and its subfolders into dsFile. Each readable, undeleted file
    ''' goes to Container. The folder gets a FolderStructure row if it has subfolders or at least
    ''' one readable file. A folder with neither also gets a Container row of type "EF", so it still
    ''' appears. Then the method recurses into each undeleted subfolder.
    ''' </summary>
    Private Shared Sub GetFolderFile(ByVal strFolderID As String, ByVal strSourcePath As String, ByVal strParentFolderNamePath As String, ByVal strParentFolderIDPath As String)
        Dim drFolderStructure, drFolder, drFolders As System.Data.DataRow
        Dim dsFolder, dsFolders As System.Data.DataSet
        Dim arrSourceFolderPath As String()
        Dim FolderCnt As Boolean = False
        Dim objFolder As System.Data.DataRow
        Try
            dsFolder = objDB.cmdDataset("Select FileID from CONTAINER where FOLDERID='" & Replace(strFolderID.ToString, "'", "''") & "' and FILEDELETEFLAG <> 'Y'")
            ' Only the first ">"-separated segment of GetPath's result is used, as the source
            ' folder path for this folder and its files.
            arrSourceFolderPath = GetPath(strFolderID.ToString, "N").Split(">"c)


            For Each drFolder In dsFolder.Tables(0).Rows
                ' Files the user cannot read are skipped, and they do not count toward FolderCnt.
                If FileFolderRight(strSecurityID, strOwnerId, RIGHT.READ, drFolder.Item("FileID")) Then
                    FolderCnt = True
                    ' A file's source path is the folder path plus "\" and its id. FillContainer
                    ' then appends the extension.
                    FillContainer(drFolder.Item("FileID"), arrSourceFolderPath(0).ToString & "\" & drFolder.Item("FileID"), strParentFolderNamePath, strParentFolderIDPath)
                End If
            Next

            dsFolders = objDB.cmdDataset("Select FOLDERID,FOLDERNAME from folderstructure where FOLDERHEADER='" & Replace(strFolderID.ToString, "'", "''") & "' and FOLDERDELETEFLAG <>'Y'")


            ' This branch is taken when there are subfolders, or when there are none but a
            ' readable file was found. The ElseIf below is reached only when there are no
            ' subfolders and no readable files.
            If dsFolders.Tables(0).Rows.Count > 0 Or (dsFolders.Tables(0).Rows.Count = 0 And FolderCnt = True) Then
                If FileFolderRight(strSecurityID, strOwnerId, RIGHT.READ, strFolderID) Then
                    dsFolder = objDB.cmdDataset("Select * from folderstructure where FOLDERID='" & Replace(strFolderID.ToString, "'", "''") & "'")

                    For Each objFolder In dsFolder.Tables(0).Rows
                        ' Every folder row copies the shared strFolderHeaderID and
                        ' strFolderHeaderIDPath, so their values at call time decide its header
                        ' and destination.
                        drFolderStructure = dsFile.Tables("FolderStructure").NewRow()
                        drFolderStructure("FOLDERID") = strFolderID
                        drFolderStructure("FolderHeader") = strFolderHeaderID
                        drFolderStructure("FOLDERNAME") = objFolder("FOLDERNAME").ToString
                        drFolderStructure("FOLDERDesc") = objFolder("FOLDERDESC").ToString
                        drFolderStructure("SFOLDERpath") = arrSourceFolderPath(0).ToString
                        drFolderStructure("ParentFolderPath") = strParentFolderNamePath
                        drFolderStructure("DestinationFOLDERPath") = strFolderHeaderIDPath.ToString
                        drFolderStructure("SECTIONID") = objFolder("SECTIONID")
                        drFolderStructure("SECURITYID") = objFolder("SECURITYID")
                        drFolderStructure("AUDITID") = objFolder("AUDITID")
                        drFolderStructure("PROFILEID") = objFolder("PROFILEID")
                        drFolderStructure("FOLDERCREATEDATE") = objFolder("FOLDERCREATEDATE")
                        drFolderStructure("FOLDERMODIFIEDDATE") = objFolder("FOLDERMODIFIEDDATE")
                        drFolderStructure("FOLDERACCESSEDDATE") = objFolder("FOLDERACCESSEDDATE")
                        drFolderStructure("FileFolder") = "F"
                        drFolderStructure("PROFID") = objFolder("PROFID")
                        drFolderStructure("ICONID") = objFolder("ICONID")
                        drFolderStructure("NOTES") = objFolder("NOTES")

                        dsFile.Tables("FolderStructure").Rows.Add(drFolderStructure)
                        ' Folder properties are added once per folder row and are tagged with the
                        ' same source path, which links them to that row.
                        FillFolderStructureProperties(strFolderID, arrSourceFolderPath(0).ToString, strParentFolderNamePath)
                    Next
                End If
            ElseIf FolderCnt = False Then
                If FileFolderRight(strSecurityID, strOwnerId, RIGHT.READ, strFolderID) Then
                    dsFolder = objDB.cmdDataset("Select * from folderstructure where FOLDERID='" & Replace(strFolderID.ToString, "'", "''") & "'")

                    For Each objFolder In dsFolder.Tables(0).Rows
                        ' The placeholder row uses the folder id as FILEID, so an empty folder
                        ' lists as a Container entry, with type "EF" and zero pages.
                        drFolder = dsFile.Tables("Container").NewRow()
                        drFolder("FILEID") = strFolderID
                        drFolder("FolderID") = strFolderHeaderID
                        drFolder("FILENAME") = objFolder("foldername")
                        drFolder("fileDesc") = objFolder("FOLDERDESC").ToString
                        drFolder("versionNote") = ""
                        drFolder("SFilepath") = arrSourceFolderPath(0).ToString
                        drFolder("ParentFolderPath") = strParentFolderNamePath
                        drFolder("ParentFolderIDPath") = strParentFolderIDPath
                        drFolder("PageCount") = 0
                        drFolder("DestinationFilePath") = strFolderHeaderIDPath.ToString
                        drFolder("sectionid") = objFolder("sectionid")
                        drFolder("securityid") = objFolder("securityid")
                        drFolder("PROFID") = objFolder("PROFID")
                        drFolder("auditid") = objFolder("auditid")
                        drFolder("FileFolder") = "EF"
                        dsFile.Tables("Container").Rows.Add(drFolder)

                        drFolderStructure = dsFile.Tables("FolderStructure").NewRow()
                        drFolderStructure("FOLDERID") = strFolderID
                        drFolderStructure("FolderHeader") = strFolderHeaderID
                        drFolderStructure("FOLDERNAME") = objFolder("FOLDERNAME").ToString
                        drFolderStructure("FOLDERDesc") = objFolder("FOLDERDESC").ToString
                        drFolderStructure("SFOLDERpath") = arrSourceFolderPath(0).ToString
                        drFolderStructure("ParentFolderPath") = strParentFolderNamePath
                        drFolderStructure("DestinationFOLDERPath") = strFolderHeaderIDPath.ToString
                        drFolderStructure("SECTIONID") = objFolder("SECTIONID")
                        drFolderStructure("SECURITYID") = objFolder("SECURITYID")
                        drFolderStructure("AUDITID") = objFolder("AUDITID")
                        drFolderStructure("PROFILEID") = objFolder("PROFILEID")
                        drFolderStructure("FOLDERCREATEDATE") = objFolder("FOLDERCREATEDATE")
                        drFolderStructure("FOLDERMODIFIEDDATE") = objFolder("FOLDERMODIFIEDDATE")
                        drFolderStructure("FOLDERACCESSEDDATE") = objFolder("FOLDERACCESSEDDATE")
                        drFolderStructure("FileFolder") = "F"
                        drFolderStructure("PROFID") = objFolder("PROFID")
                        drFolderStructure("ICONID") = objFolder("ICONID")
                        drFolderStructure("NOTES") = objFolder("NOTES")

                        dsFile.Tables("FolderStructure").Rows.Add(drFolderStructure)
                        FillFolderStructureProperties(strFolderID, arrSourceFolderPath(0).ToString, strParentFolderNamePath)
                    Next

                End If
            End If

            For Each drFolders In dsFolders.Tables(0).Rows
                ' The header is set before the recursive call so that rows added for the child
                ' record this folder as their parent. Each pass of the loop resets it, after
                ' deeper calls have changed it.
                strFolderHeaderID = strFolderID
                strSourcePath = strSourcePath & "\" & drFolders.Item("FolderID").ToString
                ' The name path and id path each grow by one segment per level, for example
                ' "\Docs" becomes "\Docs\Sub". A failure inside a child is caught in that call, so
                ' its siblings are still processed.
                GetFolderFile(drFolders.Item("FolderID").ToString, strSourcePath.ToString, strParentFolderNamePath & "\" & drFolders.Item("FolderName").ToString, strParentFolderIDPath & "\" & drFolders.Item("FolderID").ToString)
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Copies each stored property of one folder into FolderProperties. Each copied row keeps the
    ''' folder id and the source path given, and takes the parent path, which defaults to an empty
    ''' string.
    ''' </summary>
    Public Shared Sub FillFolderStructureProperties(ByVal strFolderID As String, ByVal strSourceFilePath As String, Optional ByVal strParentFDPath As String = "")
        Dim dsProperty As System.Data.DataSet
        Dim drProperty, drFileProperty As System.Data.DataRow
        Try
            dsProperty = objDB.cmdDataset("Select * from folderproperties where folderid='" & Replace(strFolderID, "'", "''") & "'")
            For Each drFileProperty In dsProperty.Tables(0).Rows
                drProperty = dsFile.Tables("FolderProperties").NewRow()
                drProperty("propertyid") = drFileProperty("propertyid")
                drProperty("PropertyValue") = drFileProperty("PropertyValue")
                drProperty("SFolderPath") = strSourceFilePath
                drProperty("ParentFolderPath") = strParentFDPath
                drProperty("FolderID") = drFileProperty("FolderID")
                dsFile.Tables("FolderProperties").Rows.Add(drProperty)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The id length selects the source. A 10-character id copies the CONTAINER row with full
    ''' details and its properties. A 15-character id copies one FileVersion joined to its base
    ''' file, which is found from the id's first 10 characters. Any other length adds nothing.
    ''' </summary>
    Private Shared Sub FillContainer(ByVal strFileID As String, ByVal strSourceFilePath As String, Optional ByVal strParentFDPath As String = "", Optional ByVal strParentIDPath As String = "")
        Dim dsContainer As System.Data.DataSet
        Dim drContainer, drFileVersion, drContainer_Version As System.Data.DataRow
        Try
            If strFileID.Length = 10 Then

                dsContainer = objDB.cmdDataset("Select * from CONTAINER where Fileid='" & Replace(strFileID, "'", "''") & "'")
                For Each drFileVersion In dsContainer.Tables(0).Rows

                    drContainer = dsFile.Tables("Container").NewRow()
                    drContainer("FILEID") = drFileVersion("FileID").ToString
                    drContainer("FolderID") = strFolderHeaderID.ToString
                    drContainer("FILENAME") = drFileVersion("FileName").ToString
                    drContainer("fileSize") = drFileVersion("FileSize").ToString
                    drContainer("fileDesc") = drFileVersion("FileDesc").ToString
                    drContainer("versionNote") = drFileVersion("versionnote").ToString
                    ' The extension is taken from the last dot of the name, so source
                    ' "C:\s\F000000001" with "a.b.pdf" becomes "C:\s\F000000001.pdf". A name
                    ' without a dot keeps the path unchanged.
                    If InStr(drFileVersion("FileName").ToString, ".") <> 0 Then
                        drContainer("SFilepath") = strSourceFilePath & drFileVersion("FileName").ToString.Substring(drFileVersion("FileName").ToString.LastIndexOf("."))
                    Else
                        drContainer("SFilepath") = strSourceFilePath
                    End If
                    drContainer("OCR_FLAG") = drFileVersion("OCR_FLAG")
                    drContainer("SectionID") = drFileVersion("SectionID")
                    drContainer("SecurityID") = drFileVersion("SecurityID")
                    drContainer("AuditID") = drFileVersion("AuditID")
                    If strParentIDPath <> "" Then
                        drContainer("ParentFolderIDPath") = strParentIDPath
                    End If
                    ' Files whose parent path is "\File" are marked "DF", and all others are
                    ' marked "FF". CheckProfileProperty checks both "DF" rows and rows with the
                    ' "\File" parent.
                    If strParentFDPath.ToString <> "\File" Then
                        drContainer("ParentFolderPath") = strParentFDPath
                        drContainer("FileFolder") = "FF"
                    Else
                        drContainer("ParentFolderPath") = "\File"
                        drContainer("FileFolder") = "DF"
                    End If
                    drContainer("DestinationFilePath") = strFolderHeaderIDPath.ToString
                    drContainer("Thumbnail") = drFileVersion("Thumbnail")
                    drContainer("LinkTo") = drFileVersion("LinkTo")
                    drContainer("Notes") = drFileVersion("Notes")
                    drContainer("PageCount") = drFileVersion("PageCount")
                    drContainer("profID") = drFileVersion("profID")
                    drContainer("FILECREATEDDATE") = drFileVersion("FILECREATEDDATE")
                    drContainer("FILEMODIFIEDDATE") = drFileVersion("FILEMODIFIEDDATE")
                    drContainer("FILEACCESSEDDATE") = drFileVersion("FILEACCESSEDDATE")

                    dsFile.Tables("Container").Rows.Add(drContainer)
                    ' Properties are passed the values just stored on the new row, so their
                    ' SFilePath and parent path match it exactly.
                    FillContainerProperties(drContainer("FILEID"), drContainer("SFilepath"), drContainer("ParentFolderPath"))
                Next
            ElseIf strFileID.Length = 15 Then
                ' The join pairs a version with its base file through the first 10 characters of
                ' the version id, which supplies the name and description.
                dsContainer = objDB.cmdDataset("Select Filename,FileDesc,Fileversion.filepath,Fileversion.FileSize,fileversion.fileid, FileVersion.Thumbnail,FileVersion.PageCount " & _
                                          " from container,fileversion where container.fileid = SUBSTRING(fileversion.fileid,1,10) and " & _
                                          " fileversion.fileid='" & Replace(strFileID, "'", "''") & "'")

                For Each drContainer_Version In dsContainer.Tables(0).Rows
                    drContainer = dsFile.Tables("Container").NewRow()

                    drContainer("FILEID") = drContainer_Version("FileID").ToString
                    drContainer("FolderID") = strFolderHeaderID.ToString
                    drContainer("FILENAME") = drContainer_Version("FileName").ToString
                    drContainer("fileSize") = drContainer_Version("FileSize").ToString
                    drContainer("fileDesc") = drContainer_Version("FileDesc").ToString
                    drContainer("versionNote") = ""
                    If InStr(drContainer_Version("FileName").ToString, ".") <> 0 Then
                        ' The version id replaces the last path segment, so "C:\s\F000000001" with
                        ' id "F00000000100003" and name "a.doc" gives "C:\s\F00000000100003.doc".
                        ' With no backslash, the index becomes 0 and the path is just the id and
                        ' extension.
                        drContainer("SFilepath") = strSourceFilePath.Substring(0, strSourceFilePath.LastIndexOf("\") + 1) & drContainer_Version("FileID").ToString & drContainer_Version("FileName").ToString.Substring(drContainer_Version("FileName").ToString.LastIndexOf("."))
                    Else
                        drContainer("SFilepath") = strSourceFilePath.Substring(0, strSourceFilePath.LastIndexOf("\") + 1) & drContainer_Version("FileID").ToString
                    End If
                    ' Version rows are always "DF" under "\File" and get no properties, no version
                    ' note, no parent id path and an empty LinkTo.
                    drContainer("FileFolder") = "DF"
                    drContainer("ParentFolderPath") = "\File"
                    drContainer("DestinationFilePath") = strFolderHeaderIDPath.ToString
                    drContainer("Thumbnail") = drContainer_Version("Thumbnail")
                    drContainer("LinkTo") = DBNull.Value
                    drContainer("PageCount") = drContainer_Version("PageCount")
                    dsFile.Tables("Container").Rows.Add(drContainer)

                Next
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Copies each stored property of one file into FileProperties. Unlike folder properties, no
    ''' file id is kept, so each row links to its Container row only through SFilePath and
    ''' ParentFolderPath.
    ''' </summary>
    Public Shared Sub FillContainerProperties(ByVal strFileID As String, ByVal strSourceFilePath As String, Optional ByVal strParentFDPath As String = "")
        Dim dsProperty As System.Data.DataSet
        Dim drFileProperty, drProperty As System.Data.DataRow

        Try
            dsProperty = objDB.cmdDataset("Select * from fileproperties where Fileid='" & Replace(strFileID, "'", "''") & "'")
            For Each drFileProperty In dsProperty.Tables(0).Rows
                drProperty = dsFile.Tables("FileProperties").NewRow()
                drProperty("propertyid") = drFileProperty("propertyid")
                drProperty("PropertyValue") = drFileProperty("PropertyValue")
                drProperty("SFilePath") = strSourceFilePath
                drProperty("ParentFolderPath") = strParentFDPath
                dsFile.Tables("FileProperties").Rows.Add(drProperty)
            Next


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
