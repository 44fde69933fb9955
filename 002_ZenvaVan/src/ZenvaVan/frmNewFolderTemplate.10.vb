' Copies a template's folder and file structure into every folder the template is assigned to.
' With no DataRow, the whole job goes to one stored procedure. With a DataRow, the row's
' FolParentID selects the target folders and its FolTemplateID selects the structure rows that are
' copied into each target. A row whose second column starts with "TD" becomes a folder through
' NEWFOLDER, and a row starting with "TF" becomes a file through NEWFILE followed by a socket
' upload of the local file in the row's FilePath; when CheckDuplicate finds a same-named object in
' the target, that object is reused or versioned instead. Every created or matched object is then
' linked to its template entry through NEW_FOLDERTEMPLATEASSIGN, and any failure is logged and
' rethrown.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' strObjID is read only when myrow is Nothing. myrow must carry FolParentID and FolTemplateID,
    ''' and it must also carry FilePath whenever a "TF" structure row is reached. blnCreateVersion
    ''' matters only for "TF" rows whose name already exists in the target folder.
    ''' </summary>
    Private Sub ApplytoAllFolderFile(ByVal strObjID As String, Optional ByVal myrow As DataRow = Nothing, Optional ByVal blnCreateVersion As Boolean = False)

        ' Every failure in the body ends up in the Catch below. That includes the explicit bare
        ' exceptions raised after a failed upload and the exception raised for a rejected file
        ' name.
        Try
            ' Without a row, the whole apply is handed to a single stored procedure and the
            ' per-row work below never runs.
            If myrow Is Nothing Then
                ' These are the lists declared outside this method, not the block-local ones
                ' declared further down. They are cleared after the call so the next user starts
                ' with empty lists.
                arrParam = New ArrayList()
                arrValue = New ArrayList()
                ' Each parameter name is added right before its value, so index i of arrParam and
                ' index i of arrValue describe the same parameter.
                arrParam.Add("TEMPLATEOBJID")
                arrValue.Add(strObjID)
                arrParam.Add("UID")
                arrValue.Add(strUserId)
                objDB.storeProcedureNonQuery("MODIFY_FOLDERTEMPLATE_APPLYFOLDERFILES", arrParam, arrValue)
                arrParam.Clear()
                arrValue.Clear()
                Exit Sub
            End If


            ''------------------------------------------------
            Dim dsData1, dsData As DataSet
            Dim strSQl As String
            Dim mystrFolderReturn As String

            dsData1 = New DataSet
            ' Reads the ID of every folder the template in FolParentID is assigned to; each one
            ' becomes a target parent in the loop below. Single quotes are doubled so a name
            ' containing an apostrophe still forms a valid SQL string literal.
            objDB.cmdDataset("select FILEFOLDERID FROM FOLDERTEMPLATEASSIGN WHERE FILEFOLDERTEMPLATEID = '" & myrow.Item("FolParentID").ToString.Replace("'", "''") & "'", dsData1)

            ' One pass per target folder. With no assignment rows the loop body never runs and the
            ' method returns without doing anything.
            For k As Integer = 0 To dsData1.Tables(0).Rows.Count - 1

                ' A fresh DataSet per target means the FolderTemplate table is always the first
                ' table in it. That is why Tables(0) and Tables("FolderTemplate") can be used for
                ' the same rows below.
                dsData = New DataSet
                ' The filter uses myrow's FolTemplateID rather than anything from row k, so every
                ' target folder is given the same set of structure rows.
                objDB.cmdDataset("select * from FOLDERTEMPLATESTRUCTURE WHERE FILEFOLDERID = '" & myrow.Item("FolTemplateID").ToString.Replace("'", "''") & "'", dsData, "FolderTemplate")

                ' Each structure row is handled on its own. A row whose second column starts with
                ' neither "TD" nor "TF" is skipped without any database call.
                For sel As Integer = 0 To dsData.Tables(0).Rows.Count - 1
                    If dsData.Tables(0).Rows(sel).Item(1).ToString.StartsWith("TD") Then

                        ' These block-local lists hide the method-level ones for the whole folder
                        ' branch. They are created anew before each stored procedure call below.
                        Dim arrParam, arrValue, arrTypes, arrOutput, arrSizes, arrOutValues As ArrayList

                        ' The first argument is 1 here and 0 in the file branch. The name comes
                        ' from the template entry and the folder ID from target row k. A return of
                        ' "-1" means no match in that target; any other value is used as the ID of
                        ' the matching object.
                        mystrFolderReturn = CheckDuplicate(1, dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERNAME"), dsData1.Tables(0).Rows(k).Item(0))
                        ' A folder that already exists is not created again; only its link to this
                        ' template entry is written.
                        If mystrFolderReturn <> "-1" Then
                            'it is update operation
                            arrParam = New ArrayList()
                            arrValue = New ArrayList()
                            arrParam.Add("FILEFOLDERID")
                            arrValue.Add(mystrFolderReturn)
                            arrParam.Add("FILEFOLDERTEMPLATEID")
                            arrValue.Add(dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERID").ToString)
                            objDB.storeProcedureNonQuery("NEW_FOLDERTEMPLATEASSIGN", arrParam, arrValue)
                            arrParam.Clear()
                            arrValue.Clear()

                        Else


                            ' For every parameter of the next call, five lists grow together: the
                            ' name goes into arrParam, the value into arrValue, a marker into
                            ' arrTypes, the SqlDbType into arrSizes and a length into
                            ' arrOutValues. Adding to one list without the others shifts every
                            ' later parameter out of line. arrOutput starts empty and is read
                            ' after the call.
                            arrParam = New ArrayList()
                            arrValue = New ArrayList()
                            arrTypes = New ArrayList()
                            arrOutput = New ArrayList()
                            arrSizes = New ArrayList()
                            arrOutValues = New ArrayList()


                            arrParam.Add("OPERATION")
                            arrValue.Add("IMPORT")
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarChar)
                            arrOutValues.Add(10)

                            arrParam.Add("FOLDER_STATUS")
                            arrValue.Add("NEWFOLDER")
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarChar)
                            arrOutValues.Add(10)

                            arrParam.Add("SRCFID")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Char)
                            arrOutValues.Add(10)

                            arrParam.Add("UID")
                            arrValue.Add(strUserId)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Char)
                            arrOutValues.Add(6)

                            arrParam.Add("FHEAD")
                            ' FHEAD is target folder k, which places the new folder directly under
                            ' the folder the template is assigned to.
                            arrValue.Add(dsData1.Tables(0).Rows(k).Item(0))
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Char)
                            arrOutValues.Add(10)

                            arrParam.Add("FNAME")
                            arrValue.Add(dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERNAME"))
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.NVarChar)
                            arrOutValues.Add(250)

                            arrParam.Add("FDESC")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.NVarChar)
                            arrOutValues.Add(500)


                            arrParam.Add("SECTIONID")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Char)
                            arrOutValues.Add(6)

                            arrParam.Add("SEID")
                            ' The security, profile and audit IDs are copied from the template
                            ' entry, and their flags are always sent as True.
                            arrValue.Add(dsData.Tables("FolderTemplate").Rows(sel).Item("SECURITYID").ToString)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Char)
                            arrOutValues.Add(10)

                            arrParam.Add("SEFLAG")
                            arrValue.Add(True)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Bit)
                            arrOutValues.Add(1)

                            arrParam.Add("RIGHTVALUE")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarChar)
                            arrOutValues.Add(1000)

                            arrParam.Add("USERVALUE")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarChar)
                            arrOutValues.Add(1000)

                            arrParam.Add("PFID")
                            arrValue.Add(dsData.Tables("FolderTemplate").Rows(sel).Item("PROFILEID").ToString)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Char)
                            arrOutValues.Add(10)

                            arrParam.Add("PROFILEVALUE")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarChar)
                            arrOutValues.Add(1000)

                            arrParam.Add("DEFAULTVALUE")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarChar)
                            arrOutValues.Add(1000)

                            arrParam.Add("PFFLAG")
                            arrValue.Add(True)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Bit)
                            arrOutValues.Add(1)

                            arrParam.Add("ATID")
                            arrValue.Add(dsData.Tables("FolderTemplate").Rows(sel).Item("AUDITID").ToString)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Char)
                            arrOutValues.Add(10)

                            arrParam.Add("ATFLAG")
                            arrValue.Add(True)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Bit)
                            arrOutValues.Add(1)

                            arrParam.Add("AUDITVALUE")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarChar)
                            arrOutValues.Add(1000)

                            ' Removes any CustomiseTable left from an earlier structure row, so
                            ' the query below is read into a table that holds only this entry's
                            ' settings.
                            If dsData.Tables.Contains("CustomiseTable") Then
                                dsData.Tables.Remove("CustomiseTable")
                            End If

                            ' Loads the setting rows recorded for this template folder entry, each
                            ' with a property ID and an order value.
                            objDB.cmdDataset("select  FS.FOLDERID AS FolTemplateID,propertyid,OrderId,USERID from FOLDERTEMPLATESETTING  FS,FOLDERTEMPLATESTRUCTURE FF WHERE FF.FILEFOLDERID = FS.FOLDERID AND FF.FILEFOLDERID ='" & dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERID").ToString.Replace("'", "''") & "'", dsData, "CustomiseTable")

                            Dim strpropertyids As String = ""
                            Dim strpropertyOrderIDs As String = ""

                            ' Builds two comma-terminated lists in the same row order. For
                            ' example, rows (P1, 3) and (P2, 1) give "P1," and then "P1,P2,",
                            ' while the order list becomes "3,1,". Both If branches append in the
                            ' same way, because each string starts out as "".
                            For item As Integer = 0 To dsData.Tables("CustomiseTable").Rows.Count - 1
                                If strpropertyids = "" Then
                                    strpropertyids = dsData.Tables("CustomiseTable").Rows(item).Item("propertyid") & ","
                                    strpropertyOrderIDs = dsData.Tables("CustomiseTable").Rows(item).Item("OrderId") & ","
                                Else
                                    strpropertyids = strpropertyids & dsData.Tables("CustomiseTable").Rows(item).Item("propertyid") & ","
                                    strpropertyOrderIDs = strpropertyOrderIDs & dsData.Tables("CustomiseTable").Rows(item).Item("OrderId") & ","
                                End If
                            Next

                            ' With no setting rows, both PROPERTYVALUES and ORDERINDEX are sent as
                            ' database nulls instead of empty strings.
                            arrParam.Add("PROPERTYVALUES")
                            If strpropertyids = "" Then
                                arrValue.Add(System.DBNull.Value)
                            Else
                                arrValue.Add(strpropertyids)
                            End If
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarChar)
                            arrOutValues.Add(1000)

                            arrParam.Add("ORDERINDEX")
                            If strpropertyOrderIDs = "" Then
                                arrValue.Add(System.DBNull.Value)
                            Else
                                arrValue.Add(strpropertyOrderIDs)
                            End If
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarChar)
                            arrOutValues.Add(1000)

                            ' Clears the property rows of any earlier structure row before this
                            ' entry's rows are loaded.
                            If dsData.Tables.Contains("PropertyTable") Then
                                dsData.Tables.Remove("PropertyTable")
                            End If
                            objDB.cmdDataset("select FF.FILEFOLDERID AS FolderFileID,FP.PropertyID,FP.PropertyValue,FP.PROFILEID  from FOLDERTEMPLATEPROPERTIES FP,FOLDERTEMPLATESTRUCTURE FF WHERE FF.FILEFOLDERID = FP.FILEFOLDERID AND FF.FILEFOLDERID ='" & dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERID").ToString.Replace("'", "''") & "'", dsData, "PropertyTable")


                            Dim strpropertyidsFol As String = ""
                            Dim strpropertyidsValFol As String = ""


                            ' Each property ID is followed by "," and each property value by "Š",
                            ' so both lists keep a trailing separator. For example, (P1, "A") and
                            ' (P2, "B") give "P1,P2," and "AŠBŠ".
                            If dsData.Tables("PropertyTable").Rows.Count > 0 Then
                                For item As Integer = 0 To dsData.Tables("PropertyTable").Rows.Count - 1

                                    If strpropertyidsFol = "" Then
                                        strpropertyidsFol = dsData.Tables("PropertyTable").Rows(item).Item("PropertyID") & ","
                                        strpropertyidsValFol = dsData.Tables("PropertyTable").Rows(item).Item("PropertyValue") & "Š"
                                    Else
                                        strpropertyidsFol = strpropertyidsFol & dsData.Tables("PropertyTable").Rows(item).Item("PropertyID") & ","
                                        strpropertyidsValFol = strpropertyidsValFol & dsData.Tables("PropertyTable").Rows(item).Item("PropertyValue") & "Š"
                                    End If
                                Next
                            End If

                            ' Only the first property row's PROFILEID is sent; the PROFILEID
                            ' values on any later rows are ignored.
                            arrParam.Add("PROFILEID")
                            If dsData.Tables("PropertyTable").Rows.Count > 0 Then
                                arrValue.Add(dsData.Tables("PropertyTable").Rows(0).Item("PROFILEID").ToString)
                            Else
                                arrValue.Add(System.DBNull.Value)
                            End If
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Char)
                            arrOutValues.Add(6)

                            arrParam.Add("PROPERTYIDS")
                            If strpropertyidsFol <> "" Then
                                arrValue.Add(strpropertyidsFol)
                            Else
                                arrValue.Add(System.DBNull.Value)
                            End If
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarChar)
                            arrOutValues.Add(1000)

                            arrParam.Add("PROPERTYVALS")
                            If strpropertyidsValFol <> "" Then
                                arrValue.Add(strpropertyidsValFol)
                            Else
                                arrValue.Add(System.DBNull.Value)
                            End If
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarChar)
                            arrOutValues.Add(1000)

                            ' The three date parameters are all sent as nulls.
                            arrParam.Add("CREATEDDATE")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.DateTime)
                            arrOutValues.Add(8)

                            arrParam.Add("MODIFIEDDATE")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.DateTime)
                            arrOutValues.Add(8)

                            arrParam.Add("ACCESSEDDATE")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.DateTime)
                            arrOutValues.Add(8)

                            ' FOLDERID is the only parameter in this call whose arrTypes entry is
                            ' not 1, and its value starts out as DBNull. After the call, the new
                            ' folder's ID is read from arrOutput(0).
                            arrParam.Add("FOLDERID")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(2)
                            arrSizes.Add(SqlDbType.Char)
                            arrOutValues.Add(10)

                            arrParam.Add("ICONID")
                            arrValue.Add(1)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Int)
                            arrOutValues.Add(2)

                            ' Alerts are sent switched off: ALERTFLAG is False and every alert and
                            ' frequency field below is null.
                            arrParam.Add("ALERTFLAG")
                            arrValue.Add(False)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Bit)
                            arrOutValues.Add(1)

                            arrParam.Add("ALERTNAME")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.NVarChar)
                            arrOutValues.Add(250)

                            arrParam.Add("ALERTVALUE")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarChar)
                            arrOutValues.Add(1000)

                            arrParam.Add("FREQTYPE")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarChar)
                            arrOutValues.Add(20)

                            arrParam.Add("FREQDAY")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarChar)
                            arrOutValues.Add(10)

                            arrParam.Add("FREQTIME")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarChar)
                            arrOutValues.Add(10)

                            arrParam.Add("AUDITINHERIT")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Bit)
                            arrOutValues.Add(2)

                            arrParam.Add("NOTES")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.NVarChar)
                            arrOutValues.Add(0)

                            ' Creates the folder under target k with everything gathered above.
                            objDB.storeProcedureNonQuery("NEWFOLDER", arrParam, arrValue, arrTypes, arrOutput, arrSizes, arrOutValues)
                            ' strSQl is reused here to hold the new folder's ID, which the link
                            ' call below needs.
                            strSQl = CType(arrOutput.Item(0), String)

                            ' Empties all six lists so nothing from this call can leak into the
                            ' link call.
                            arrParam.Clear()
                            arrValue.Clear()
                            arrTypes.Clear()
                            arrOutput.Clear()
                            arrSizes.Clear()
                            arrOutValues.Clear()

                            arrParam = New ArrayList()
                            arrValue = New ArrayList()
                            arrParam.Add("FILEFOLDERID")
                            arrValue.Add(strSQl)
                            arrParam.Add("FILEFOLDERTEMPLATEID")
                            arrValue.Add(dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERID").ToString)
                            ' Links the newly created folder to the template entry it came from.
                            objDB.storeProcedureNonQuery("NEW_FOLDERTEMPLATEASSIGN", arrParam, arrValue)
                            arrParam.Clear()
                            arrValue.Clear()

                        End If


                    ElseIf dsData.Tables(0).Rows(sel).Item(1).ToString.StartsWith("TF") Then

                        ' Block-local lists for the file branch, hiding the method-level ones in
                        ' the same way as the folder branch.
                        Dim arrParam, arrValue, arrTypes, arrOutput, arrSizes, arrOutValues As ArrayList

                        ' Called with 0 here, unlike the folder branch; "-1" again means no
                        ' same-named object exists in target k.
                        mystrFolderReturn = CheckDuplicate(0, dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERNAME"), dsData1.Tables(0).Rows(k).Item(0))


                        ' For an existing file, either only the template link is written, or, when
                        ' blnCreateVersion is set, a new version is stored first.
                        If mystrFolderReturn <> "-1" Then

                            'it is update operation
                            If Not blnCreateVersion Then
                                ' Without versioning, the existing file stays as it is and is only
                                ' linked to the template entry.
                                arrParam = New ArrayList()
                                arrValue = New ArrayList()
                                arrParam.Add("FILEFOLDERID")
                                arrValue.Add(mystrFolderReturn)
                                arrParam.Add("FILEFOLDERTEMPLATEID")
                                arrValue.Add(dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERID").ToString)
                                objDB.storeProcedureNonQuery("NEW_FOLDERTEMPLATEASSIGN", arrParam, arrValue)
                                arrParam.Clear()
                                arrValue.Clear()
                            Else
                                ' The versioning steps must run in this order. The stored path is
                                ' fetched, a version record is created, the socket is told to move
                                ' the current content and its reply is awaited, and then the new
                                ' content is uploaded under the same file ID. The link and the
                                ' file metadata are written only after that upload succeeds.
                                Dim clsVersion As New clsVer_Audit
                                ' dbo.IDPath, called with 'N', returns the stored path of the
                                ' existing file, and the ID's quotes are doubled for the SQL
                                ' literal.
                                Dim strPath As String = CStr(objDB.cmdExecuteScalar("Select dbo.IDPath('" & mystrFolderReturn.Replace("'", "''") & "','N')", False))
                                ' GetExtension of "Report.pdf" is ".pdf". A name with no dot gives
                                ' "", so the paths built below get no extension.
                                Dim strExt As String = System.IO.Path.GetExtension(dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERNAME"))
                                ' The ID returned by Addversion4 becomes the file name of the
                                ' moved copy.
                                Dim OutID1 As String = clsVersion.Addversion4("0", mystrFolderReturn, strPath & strExt, "")

                                ' The message sends the current path, then ">", then the same
                                ' directory with "\", OutID1 and the extension, then ">". For
                                ' example, path C:\S\X, extension ".pdf" and OutID1 V1 give
                                ' "CUT5C:\S\X.pdf>C:\S\V1.pdf>".
                                mySocket.SendMessage(mySocket.clientsocket, "CUT5" & strPath & strExt & ">" & System.IO.Path.GetDirectoryName(strPath) & "\" & OutID1 & strExt & ">")
                                ' Waits for a reply before uploading, so the move is answered
                                ' before new content is sent. The reply itself is not examined.
                                mySocket.RecevieMessage()
                                ' The size is taken from the local source file. That same file is
                                ' used for every "TF" entry in every target.
                                Dim intFileSize As Long = FileLen(myrow.Item("FilePath").ToString)
                                Dim strDirPath As String = System.IO.Path.GetDirectoryName(strPath)
                                ' InStr returns a non-zero position when the name contains a dot.
                                ' In that case the upload message carries the ID plus the
                                ' extension; otherwise it carries the bare ID. The fields that
                                ' follow are the size and the directory, each ending with ">".
                                If InStr(dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERNAME"), ".") <> 0 Then
                                    mySocket.SendMessage(mySocket.clientsocket, "UPL5" & mystrFolderReturn.ToString & strExt & ">" & intFileSize & ">" & strDirPath & ">")
                                Else
                                    mySocket.SendMessage(mySocket.clientsocket, "UPL5" & mystrFolderReturn.ToString & ">" & intFileSize & ">" & strDirPath & ">")
                                End If

                                ' The source path has to be set before uploadfile is read, because
                                ' that step sends this local file.
                                mySocket.strSourcePhysicalPath = myrow.Item("FilePath").ToString

                                ' Only a successful upload leads on to the link and the metadata
                                ' update. A failed upload throws, and neither is written.
                                If mySocket.uploadfile = True Then

                                    arrParam = New ArrayList()
                                    arrValue = New ArrayList()
                                    arrTypes = New ArrayList()
                                    arrOutput = New ArrayList()
                                    arrSizes = New ArrayList()
                                    arrOutValues = New ArrayList()

                                    ' The link is written first. Its two lists are then cleared
                                    ' and reused for UPDATEFILE, where they line up from index 0
                                    ' with the still-empty arrTypes, arrSizes and arrOutValues.
                                    arrParam.Add("FILEFOLDERID")
                                    arrValue.Add(mystrFolderReturn)
                                    arrParam.Add("FILEFOLDERTEMPLATEID")
                                    arrValue.Add(dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERID").ToString)
                                    objDB.storeProcedureNonQuery("NEW_FOLDERTEMPLATEASSIGN", arrParam, arrValue)
                                    arrParam.Clear()
                                    arrValue.Clear()


                                    arrParam.Add("FILEID")
                                    arrValue.Add(mystrFolderReturn)
                                    arrTypes.Add(1)
                                    arrSizes.Add(SqlDbType.Char)
                                    arrOutValues.Add(10)

                                    arrParam.Add("FSIZE")
                                    ' The size goes out as a Float parameter even though it is
                                    ' held as a Long.
                                    arrValue.Add(intFileSize)
                                    arrTypes.Add(1)
                                    arrSizes.Add(SqlDbType.Float)
                                    arrOutValues.Add(8)

                                    ' Here the value and the length are appended inside the If,
                                    ' while the marker and the SqlDbType are appended after it, so
                                    ' each list still gets exactly one entry for THUMBNAIL.
                                    arrParam.Add("THUMBNAIL")

                                    ' PageCount starts at 0, is handed to the thumbnail call and
                                    ' is then sent as PAGECOUNT.
                                    Dim PageCount As Integer = 0
                                    Dim myThumBnail As Byte() = CreateThumbnailNew(myrow.Item("FilePath").ToString, WT, HT, PageCount, 1)
                                    ' A missing thumbnail is sent as a null with length 0;
                                    ' otherwise the byte array's own length is used as the
                                    ' parameter length.
                                    If Not myThumBnail Is Nothing Then
                                        arrValue.Add(myThumBnail)
                                        arrOutValues.Add(myThumBnail.Length)
                                    Else
                                        arrValue.Add(DBNull.Value)
                                        arrOutValues.Add(0)
                                    End If
                                    arrTypes.Add(1)
                                    arrSizes.Add(SqlDbType.VarBinary)


                                    arrParam.Add("PAGECOUNT")
                                    arrValue.Add(PageCount)
                                    arrTypes.Add(1)
                                    arrSizes.Add(SqlDbType.Int)
                                    arrOutValues.Add(4)

                                    arrParam.Add("OCRFLAG")
                                    ' The check is on the lowercased template name. For example,
                                    ' "Scan.PDF" sends 3 and "notes.txt" sends 2; any name ending
                                    ' in "pdf", with or without a dot, sends 3.
                                    If dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERNAME").ToString.ToLower.EndsWith("pdf") Then
                                        arrValue.Add(3)
                                    Else
                                        arrValue.Add(2)
                                    End If
                                    arrTypes.Add(1)
                                    arrSizes.Add(SqlDbType.SmallInt)
                                    arrOutValues.Add(2)

                                    ' Updates the existing file ID with the new size, thumbnail,
                                    ' page count and OCR flag.
                                    objDB.storeProcedureNonQuery("UPDATEFILE", arrParam, arrValue, arrTypes, arrOutput, arrSizes, arrOutValues)
                                    arrParam.Clear()
                                    arrValue.Clear()
                                Else
                                    ' A failed version upload raises a bare exception, which goes
                                    ' straight to the Catch below.
                                    Throw New Exception
                                End If

                            End If
                        Else


                            ' New-file path: the record is created first through NEWFILE, and its
                            ' content is uploaded afterwards.
                            arrParam = New ArrayList()
                            arrValue = New ArrayList()
                            arrTypes = New ArrayList()
                            arrOutput = New ArrayList()
                            arrSizes = New ArrayList()
                            arrOutValues = New ArrayList()


                            arrParam.Add("OPERATION")
                            arrValue.Add("IMPORT")
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarChar)
                            arrOutValues.Add(10)

                            arrParam.Add("FILE_STATUS")
                            arrValue.Add("NEWFILE")
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarChar)
                            arrOutValues.Add(10)

                            arrParam.Add("SRCFLID")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Char)
                            arrOutValues.Add(10)

                            ' FID is target folder k, so the new file is created inside the folder
                            ' the template is assigned to.
                            arrParam.Add("FID")
                            arrValue.Add(dsData1.Tables(0).Rows(k).Item(0))
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Char)
                            arrOutValues.Add(10)

                            arrParam.Add("FNAME")
                            arrValue.Add(dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERNAME"))
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.NVarChar)
                            arrOutValues.Add(255)

                            arrParam.Add("FDESC")
                            Dim strDesc As String = String.Empty
                            arrValue.Add(DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.NVarChar)
                            arrOutValues.Add(500)


                            arrParam.Add("FSIZE")
                            ' The size comes from the local file in FilePath. If that file cannot
                            ' be read, FileLen throws, and the exception goes to the Catch.
                            arrValue.Add(FileLen(myrow.Item("FilePath").ToString))
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Float)
                            arrOutValues.Add(8)

                            arrParam.Add("UID")
                            arrValue.Add(strUserId)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Char)
                            arrOutValues.Add(6)


                            arrParam.Add("vernote")
                            arrValue.Add(DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.NVarChar)
                            arrOutValues.Add(255)


                            ' The thumbnail is built from the same local file and follows the same
                            ' value and length pattern as in the versioning branch.
                            arrParam.Add("THUMBNAIL")
                            Dim PageCount As Integer = 0
                            Dim myThumBnail As Byte() = CreateThumbnailNew(myrow.Item("FilePath").ToString, WT, HT, PageCount, 1)
                            If Not myThumBnail Is Nothing Then
                                arrValue.Add(myThumBnail)
                                arrOutValues.Add(myThumBnail.Length)
                            Else
                                arrValue.Add(DBNull.Value)
                                arrOutValues.Add(0)
                            End If
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarBinary)

                            arrParam.Add("NOTES")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.NVarChar)
                            arrOutValues.Add(50)

                            arrParam.Add("LINKTO")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Char)
                            arrOutValues.Add(10)

                            arrParam.Add("PAGECOUNT")
                            arrValue.Add(PageCount)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Int)
                            arrOutValues.Add(4)

                            arrParam.Add("OCRFLAG")
                            If dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERNAME").ToString.ToLower.EndsWith("pdf") Then
                                arrValue.Add(3)
                            Else
                                arrValue.Add(2)
                            End If
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.SmallInt)
                            arrOutValues.Add(2)

                            arrParam.Add("SECTIONID")
                            arrValue.Add("")
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Char)
                            arrOutValues.Add(10)

                            arrParam.Add("SEID")
                            arrValue.Add(dsData.Tables("FolderTemplate").Rows(sel).Item("SECURITYID").ToString)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Char)
                            arrOutValues.Add(10)

                            arrParam.Add("ATID")
                            arrValue.Add(dsData.Tables("FolderTemplate").Rows(sel).Item("AUDITID").ToString)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Char)
                            arrOutValues.Add(10)

                            arrParam.Add("USERPROFILEDECISION")
                            arrValue.Add(1)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Char)
                            arrOutValues.Add(10)

                            ' Removes any PropertyTable left from an earlier structure row before
                            ' this entry's properties are loaded.
                            If dsData.Tables.Contains("PropertyTable") Then
                                dsData.Tables.Remove("PropertyTable")
                            End If
                            objDB.cmdDataset("select FF.FILEFOLDERID AS FolderFileID,FP.PropertyID,FP.PropertyValue,FP.PROFILEID  from FOLDERTEMPLATEPROPERTIES FP,FOLDERTEMPLATESTRUCTURE FF WHERE FF.FILEFOLDERID = FP.FILEFOLDERID AND FF.FILEFOLDERID ='" & dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERID").ToString.Replace("'", "''") & "'", dsData, "PropertyTable")


                            ' strpropertyvals1 gets one "Š" per property row. It is exactly what
                            ' strpropertyvals would be if every property value were empty.
                            Dim strpropertyids As String = ""
                            Dim strpropertyvals As String = ""
                            Dim strpropertyvals1 As String = String.Empty
                            If dsData.Tables("PropertyTable").Rows.Count > 0 Then
                                For item As Integer = 0 To dsData.Tables("PropertyTable").Rows.Count - 1

                                    If strpropertyids = "" Then
                                        strpropertyids = dsData.Tables("PropertyTable").Rows(item).Item("PropertyID") & ","
                                        strpropertyvals = dsData.Tables("PropertyTable").Rows(item).Item("PropertyValue") & "Š"
                                        strpropertyvals1 = "Š"
                                    Else
                                        strpropertyids = strpropertyids & dsData.Tables("PropertyTable").Rows(item).Item("PropertyID") & ","
                                        strpropertyvals = strpropertyvals & dsData.Tables("PropertyTable").Rows(item).Item("PropertyValue") & "Š"
                                        strpropertyvals1 = strpropertyvals1 & "Š"
                                    End If

                                Next
                            End If


                            ' As in the folder branch, only the first property row's PROFILEID is
                            ' sent.
                            arrParam.Add("PROFILEID")
                            If dsData.Tables("PropertyTable").Rows.Count > 0 Then
                                arrValue.Add(dsData.Tables("PropertyTable").Rows(0).Item("PROFILEID").ToString)
                            Else
                                arrValue.Add(System.DBNull.Value)
                            End If
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.Char)
                            arrOutValues.Add(6)

                            arrParam.Add("PROPERTYIDS")
                            If strpropertyids <> "" Then
                                arrValue.Add(strpropertyids)
                            Else
                                arrValue.Add(System.DBNull.Value)
                            End If
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarChar)
                            arrOutValues.Add(1000)

                            arrParam.Add("PROPERTYVALS")
                            ' For example, values "A" and "" give "AŠŠ" against "ŠŠ", so the list
                            ' is sent. Values "" and "" give "ŠŠ" on both sides, so a null is
                            ' sent. With no rows, both strings are empty and a null is sent as
                            ' well.
                            If strpropertyvals <> strpropertyvals1 Then
                                arrValue.Add(strpropertyvals)
                            Else
                                arrValue.Add(System.DBNull.Value)
                            End If
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.VarChar)
                            arrOutValues.Add(1000)

                            arrParam.Add("CREATEDDATE")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.DateTime)
                            arrOutValues.Add(8)

                            arrParam.Add("MODIFIEDDATE")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.DateTime)
                            arrOutValues.Add(8)

                            arrParam.Add("ACCESSEDDATE")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(1)
                            arrSizes.Add(SqlDbType.DateTime)
                            arrOutValues.Add(8)

                            ' FILEID is the only parameter here whose arrTypes entry is 3, and its
                            ' value starts out as DBNull. The new file's ID is read from
                            ' arrOutput(0) after the call.
                            arrParam.Add("FILEID")
                            arrValue.Add(System.DBNull.Value)
                            arrTypes.Add(3)
                            arrSizes.Add(SqlDbType.Char)
                            arrOutValues.Add(10)

                            ' The file record exists from this point on, before any content has
                            ' been uploaded.
                            objDB.storeProcedureNonQuery("NEWFILE", arrParam, arrValue, arrTypes, arrOutput, arrSizes, arrOutValues)

                            Dim strNewFilefolderId As String

                            strNewFilefolderId = arrOutput.Item(0).ToString

                            arrParam.Clear()
                            arrValue.Clear()
                            arrTypes.Clear()
                            arrOutput.Clear()
                            arrSizes.Clear()
                            arrOutValues.Clear()

                            ' This size, taken again from the local file, goes into the upload
                            ' message.
                            Dim lngSize As Long = FileLen(myrow.Item("FilePath").ToString)

                            ' get the object id and appropriate object path from this object.
                            Dim objIDs() As String
                            ' GetPath's result is split on ">" and only its first part is used.
                            ' The directory of that path becomes the upload destination.
                            objIDs = GetPath(strNewFilefolderId, "N").Split(">")
                            Dim strPFilePath As String = System.IO.Path.GetDirectoryName(objIDs(0))
                            ' Names containing a dot are validated before upload. Names without a
                            ' dot skip the check and are uploaded under the bare ID.
                            If InStr(dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERNAME"), ".") <> 0 Then
                                ' Only a name for which Checkstring returns False and which does
                                ' not start with "." jumps to label 1. Every other dotted name,
                                ' ".pdf" for example, falls through to the message and the throw.
                                If Checkstring(dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERNAME"), "\/:*?<>|") = False Then
                                    If Not dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERNAME").StartsWith(".") = True Then
                                        GoTo 1
                                    End If
                                End If
                                ' The user sees message A62 followed by a new line and the list of
                                ' characters the name was checked against.
                                XtraMessageBox.Show(Message("A62") & Chr(13) & Chr(10) & "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ' The exception reaches the save, whose rollback also undoes
                                ' the record made by NEWFILE above.
                                Throw New Exception(Message("A62"))
1:
                                ' The extension is cut from the last dot, so "a.b.pdf" gives
                                ' ".pdf". The message fields are the new ID with its extension,
                                ' the size and the directory, each ending with ">".
                                mySocket.SendMessage(mySocket.clientsocket, "UPL5" & strNewFilefolderId.ToString & dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERNAME").ToString.Substring(dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERNAME").ToString.LastIndexOf(".")) & ">" & lngSize & ">" & strPFilePath & ">")
                            Else
                                mySocket.SendMessage(mySocket.clientsocket, "UPL5" & strNewFilefolderId.ToString & ">" & lngSize & ">" & strPFilePath & ">")
                            End If

                            ' The source path must be set before uploadfile sends the file.
                            mySocket.strSourcePhysicalPath = myrow.Item("FilePath").ToString

                            ' After a successful upload, the new file is linked to its template
                            ' entry.
                            If mySocket.uploadfile = True Then

                                arrParam = New ArrayList()
                                arrValue = New ArrayList()

                                arrParam.Add("FILEFOLDERID")
                                arrValue.Add(strNewFilefolderId)

                                arrParam.Add("FILEFOLDERTEMPLATEID")
                                arrValue.Add(dsData.Tables("FolderTemplate").Rows(sel).Item("FILEFOLDERID").ToString)
                                objDB.storeProcedureNonQuery("NEW_FOLDERTEMPLATEASSIGN", arrParam, arrValue)
                                arrParam.Clear()
                                arrValue.Clear()
                            Else
                                ' A failed upload raises a bare exception into the Catch below.
                                Throw New Exception
                            End If
                        End If
                    End If
                Next


            Next


        Catch ex As Exception
            ' The full exception text, including the stack, is written to the log before anything
            ' else happens.
            WriteLog(ex.ToString)
            ' The popup appears only when show_error is set; either way the exception is passed
            ' on.
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
            ' Rethrowing makes the caller see every failure, including the bare exceptions raised
            ' after failed uploads.
            Throw ex
        End Try

    End Sub


End Class
End Namespace
