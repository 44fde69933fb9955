' Builds a new folder structure from a folder template when the matching popup menu item is
' clicked. After the user picks a template, the handler checks the focused explorer tree node for
' the CREATEVERSION right and takes the parent folder id from that node. It then reads the
' template's top-level folders and, for each one, fills six parallel parameter lists and calls the
' NEWFOLDER stored procedure. The id returned for the new folder is linked to its template folder
' through NEW_FOLDERTEMPLATEASSIGN, and both ids go to InsertTemplateSubFolder. Any exception is
' logged and then shown in full or as its message alone, depending on show_error.
Imports Microsoft.SqlServer.Management.Smo
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Helpers
Imports DevExpress.XtraTreeList.Columns
Imports TaskScheduler
Imports System.ServiceProcess
Imports System.Security.Principal
Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variable Declaration"
#End Region

#Region "Menu popup new folder structure using template"
    ''' <summary>
    ''' Does nothing unless the template dialog returns OK and at least one row comes back. Only the
    ''' first returned row is used, and only for its TEMPLATEID.
    ''' </summary>
    Private Sub popupNewFolderTemplate_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupNewFolderTemplate.ItemClick
        Try
            Dim myForm As New frmTemplateSelect(True)
            Dim r() As DataRow
            Dim EmployeeId, FilefolderId As String
            If myForm.ShowDialog() = DialogResult.OK Then
                r = myForm.myRow
                If r.Count > 0 Then
                    ' Sets the form-level blnRightClick flag before any check runs, so it stays
                    ' set even when a rights or existence check below exits early.
                    blnRightClick = True
                    ' The first two characters of the focused node's Tag choose the branch, and a
                    ' Tag shorter than two characters throws into the Catch block. For any prefix
                    ' other than DR or FD, neither branch runs and EmployeeId stays Nothing. The
                    ' loop below still runs with that value.
                    If trvExplorer.FocusedNode.Tag.substring(0, 2) = "DR" Then
                        ' A failed right check on the node's SEID and OWNERID shows message A49
                        ' and leaves before any folder is created.
                        If FileFolderRight(trvExplorer.FocusedNode("SEID"), trvExplorer.FocusedNode("OWNERID"), RIGHT.CREATEVERSION, Nothing, Nothing) Then
                            ' For DR nodes the parent id comes from column index 1 of the node.
                            ' For FD nodes it comes from the node's Tag instead.
                            EmployeeId = trvExplorer.FocusedNode(1)
                        Else
                            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    ElseIf trvExplorer.FocusedNode.Tag.substring(0, 2) = "FD" Then
                        ' FD nodes must still exist before their rights are checked. Otherwise
                        ' message A44 is shown and nothing is created.
                        If Not IsFileFolderExist(trvExplorer.FocusedNode.Tag) Then
                            XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If FileFolderRight(trvExplorer.FocusedNode("SEID"), trvExplorer.FocusedNode("OWNERID"), RIGHT.CREATEVERSION, Nothing, Nothing) Then
                            EmployeeId = trvExplorer.FocusedNode.Tag
                        Else
                            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    End If
                    Dim objDsFolderTemplate As New DataSet


                    ' Loads only the template's top-level folders, which are the rows with
                    ' FOLDERHEADER NULL. Single quotes in the id are doubled so the value stays
                    ' inside the SQL string literal.
                    objDB.cmdDataset("select * from FOLDERTEMPLATESTRUCTURE WHERE FTID ='" & Replace(r(0)("TEMPLATEID").ToString, "'", "''") & "' and FOLDERHEADER IS NULL ", objDsFolderTemplate, "FolderTemplate")

                    ' These six lists run in parallel: entry n of each describes the same
                    ' procedure parameter. Every Arr.Add must therefore be matched, in the same
                    ' order, by one add to Val, Direction, SQLTYPE and Size. The direction values
                    ' 1 and 2 equal ParameterDirection.Input and Output.
                    Dim Arr, Val, Direction, storeProcResult, SQLTYPE, Size As ArrayList

                    For i = 0 To objDsFolderTemplate.Tables("FolderTemplate").Rows.Count - 1

                        ' New lists are made for every template folder, so each NEWFOLDER call
                        ' starts with an empty parameter set.
                        Arr = New ArrayList
                        Val = New ArrayList
                        Direction = New ArrayList
                        storeProcResult = New ArrayList
                        SQLTYPE = New ArrayList
                        Size = New ArrayList

                        ' OPERATION, FOLDER_STATUS, UID and FHEAD are the same for every folder in
                        ' the loop. FHEAD carries the parent id chosen above, so all top-level
                        ' template folders land under the focused node.
                        Arr.Add("OPERATION")
                        Val.Add("IMPORT")
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.VarChar)
                        Size.Add(10)
                        Arr.Add("FOLDER_STATUS")
                        Val.Add("NEWFOLDER")
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.VarChar)
                        Size.Add(10)
                        Arr.Add("SRCFID")
                        Val.Add(DBNull.Value)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.Char)
                        Size.Add(10)
                        Arr.Add("UID")
                        Val.Add(strUserId)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.Char)
                        Size.Add(6)
                        Arr.Add("FHEAD")
                        Val.Add(EmployeeId)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.Char)
                        Size.Add(10)
                        Arr.Add("FNAME")
                        ' FNAME is the only naming input, and it comes straight from the template
                        ' row's FILEFOLDERNAME.
                        Val.Add(objDsFolderTemplate.Tables("FolderTemplate").Rows(i)("FILEFOLDERNAME"))
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.NVarChar)
                        Size.Add(250)
                        Arr.Add("FDESC")
                        Val.Add(DBNull.Value)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.NVarChar)
                        Size.Add(500)
                        Arr.Add("SECTIONID")
                        Val.Add(DBNull.Value)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.Char)
                        Size.Add(10)
                        Arr.Add("GTID")
                        Val.Add(DBNull.Value)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.Char)
                        Size.Add(10)
                        ' The parent's security, audit and profile ids are fetched only when at
                        ' least one Apply flag is set on this template row. The old PARENTSETTING
                        ' table is dropped first so each fetch fills a fresh table. The lookup
                        ' uses the same EmployeeId every time.
                        If objDsFolderTemplate.Tables("FolderTemplate").Rows(i)("ApplyParentProfile") = True Or objDsFolderTemplate.Tables("FolderTemplate").Rows(i)("ApplyParentSecurity") = True Or objDsFolderTemplate.Tables("FolderTemplate").Rows(i)("ApplyParentAudit") = True Then
                            If objDsFolderTemplate.Tables.Contains("PARENTSETTING") Then
                                objDsFolderTemplate.Tables.Remove("PARENTSETTING")
                            End If
                            ' The three branches below read Rows(0) of this table. If the parent
                            ' has no FOLDERSTRUCTURE row, they throw into the Catch block after
                            ' any earlier folders in this loop were already created.
                            objDB.cmdDataset("Select SECURITYID,AUDITID,PROFILEID from FOLDERSTRUCTURE WHERE FOLDERID = '" & Replace(EmployeeId, "'", "''") & "'", objDsFolderTemplate, "PARENTSETTING")

                        End If
                        Arr.Add("SEID")
                        ' SEID takes the parent's SECURITYID when ApplyParentSecurity is set,
                        ' otherwise the template row's own SECURITYID.
                        If objDsFolderTemplate.Tables("FolderTemplate").Rows(i)("ApplyParentSecurity") = True Then
                            Val.Add(objDsFolderTemplate.Tables("PARENTSETTING").Rows(0)("SECURITYID").ToString)
                        Else
                            Val.Add(objDsFolderTemplate.Tables("FolderTemplate").Rows(i)("SECURITYID").ToString)
                        End If

                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.Char)
                        Size.Add(10)
                        ' SEFLAG, PFFLAG and ATFLAG are always sent as True whatever the template
                        ' says.
                        Arr.Add("SEFLAG")
                        Val.Add(True)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.Bit)
                        Size.Add(1)
                        Arr.Add("RIGHTVALUE")
                        Val.Add(DBNull.Value)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.VarChar)
                        Size.Add(1000)
                        Arr.Add("USERVALUE")
                        Val.Add(DBNull.Value)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.VarChar)
                        Size.Add(1000)
                        Arr.Add("PFID")
                        ' PFID follows the same rule as SEID, using ApplyParentProfile and
                        ' PROFILEID.
                        If objDsFolderTemplate.Tables("FolderTemplate").Rows(i)("ApplyParentProfile") = True Then
                            Val.Add(objDsFolderTemplate.Tables("PARENTSETTING").Rows(0)("PROFILEID").ToString)
                        Else
                            Val.Add(objDsFolderTemplate.Tables("FolderTemplate").Rows(i)("PROFILEID").ToString)
                        End If

                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.Char)
                        Size.Add(10)
                        Arr.Add("PROFILEVALUE")
                        Val.Add(DBNull.Value)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.VarChar)
                        Size.Add(1000)
                        Arr.Add("DEFAULTVALUE")
                        Val.Add(DBNull.Value)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.VarChar)
                        Size.Add(1000)
                        Arr.Add("PFFLAG")
                        Val.Add(True)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.Bit)
                        Size.Add(1)
                        Arr.Add("ATID")
                        ' ATID follows the same rule, using ApplyParentAudit and AUDITID.
                        If objDsFolderTemplate.Tables("FolderTemplate").Rows(i)("ApplyParentAudit") = True Then
                            Val.Add(objDsFolderTemplate.Tables("PARENTSETTING").Rows(0)("AUDITID").ToString)
                        Else
                            Val.Add(objDsFolderTemplate.Tables("FolderTemplate").Rows(i)("AUDITID").ToString)
                        End If

                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.Char)
                        Size.Add(10)
                        Arr.Add("ATFLAG")
                        Val.Add(True)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.Bit)
                        Size.Add(1)
                        Arr.Add("AUDITVALUE")
                        Val.Add(DBNull.Value)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.VarChar)
                        Size.Add(1000)
                        If objDsFolderTemplate.Tables.Contains("CustomiseTable") Then
                            objDsFolderTemplate.Tables.Remove("CustomiseTable")
                        End If
                        ' Reads the template folder's FOLDERTEMPLATESETTING rows, which are joined
                        ' to the structure row only to filter by its FILEFOLDERID. The earlier
                        ' CustomiseTable is removed first so rows from the previous folder are not
                        ' reused.
                        objDB.cmdDataset("select  FS.FOLDERID AS FolTemplateID,propertyid,OrderId,USERID from FOLDERTEMPLATESETTING  FS,FOLDERTEMPLATESTRUCTURE FF WHERE FF.FILEFOLDERID = FS.FOLDERID AND FF.FILEFOLDERID ='" & Replace(objDsFolderTemplate.Tables("FolderTemplate").Rows(i)("FILEFOLDERID").ToString, "'", "''") & "'", objDsFolderTemplate, "CustomiseTable")
                        Dim propertyid As String = ""
                        Dim strOrder As String = ""
                        ' Builds two comma lists, each ending in a comma, in row order. For
                        ' example, rows (P1, 1) and (P2, 2) give propertyid "P1,P2," and strOrder
                        ' "1,2,". Entry n of each list belongs to the same setting row.
                        For j = 0 To objDsFolderTemplate.Tables("CustomiseTable").Rows.Count - 1
                            If propertyid = "" Then
                                propertyid = objDsFolderTemplate.Tables("CustomiseTable").Rows(j)("propertyid") & ","
                                strOrder = objDsFolderTemplate.Tables("CustomiseTable").Rows(j)("OrderId") & ","
                            Else
                                propertyid = propertyid & objDsFolderTemplate.Tables("CustomiseTable").Rows(j)("propertyid") & ","
                                strOrder = strOrder & objDsFolderTemplate.Tables("CustomiseTable").Rows(j)("OrderId") & ","
                            End If
                        Next j

                        Arr.Add("PROPERTYVALUES")
                        ' When the template folder has no setting rows, PROPERTYVALUES and
                        ' ORDERINDEX are sent as DBNull rather than as empty strings.
                        If propertyid = "" Then
                            Val.Add(DBNull.Value)
                        Else
                            Val.Add(propertyid)
                        End If
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.VarChar)
                        Size.Add(1000)
                        Arr.Add("ORDERINDEX")
                        If strOrder = "" Then
                            Val.Add(DBNull.Value)
                        Else
                            Val.Add(strOrder)
                        End If
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.VarChar)
                        Size.Add(1000)
                        If objDsFolderTemplate.Tables.Contains("PropertyTable") Then
                            objDsFolderTemplate.Tables.Remove("PropertyTable")
                        End If
                        ' Reads the template folder's stored property values together with their
                        ' PROFILEID. The previous folder's PropertyTable is removed first.
                        objDB.cmdDataset("select FF.FILEFOLDERID AS FolderFileID,FP.PropertyID,FP.PropertyValue,FP.PROFILEID  from FOLDERTEMPLATEPROPERTIES FP,FOLDERTEMPLATESTRUCTURE FF WHERE FF.FILEFOLDERID = FP.FILEFOLDERID AND FF.FILEFOLDERID ='" & Replace(objDsFolderTemplate.Tables("FolderTemplate").Rows(i)("FILEFOLDERID").ToString, "'", "''") & "'", objDsFolderTemplate, "PropertyTable")
                        Dim strPropID As String = ""
                        Dim strPropVal As String = ""
                        If objDsFolderTemplate.Tables("PropertyTable").Rows.Count > 0 Then
                            For k = 0 To objDsFolderTemplate.Tables("PropertyTable").Rows.Count - 1
                                If strPropID = "" Then
                                    strPropID = objDsFolderTemplate.Tables("PropertyTable").Rows(k)("PropertyID") & ","
                                    ' Values are joined with the Š character while ids are joined
                                    ' with commas. For example, rows (P1, "a,b") and (P2, "c")
                                    ' give "P1,P2," and "a,bŠcŠ", so a comma inside a value does
                                    ' not shift the pairing.
                                    strPropVal = objDsFolderTemplate.Tables("PropertyTable").Rows(k)("PropertyValue") & "Š"
                                Else
                                    strPropID = strPropID & objDsFolderTemplate.Tables("PropertyTable").Rows(k)("PropertyID") & ","
                                    strPropVal = strPropVal & objDsFolderTemplate.Tables("PropertyTable").Rows(k)("PropertyValue") & "Š"
                                End If
                            Next
                        End If

                        ' PROFILEID is taken from the first property row only, and is DBNull when
                        ' the folder has no properties. It is sized 6 here, while PFID above is
                        ' sized 10.
                        Arr.Add("PROFILEID")
                        If objDsFolderTemplate.Tables("PropertyTable").Rows.Count > 0 Then
                            Val.Add(objDsFolderTemplate.Tables("PropertyTable").Rows(0)("PROFILEID").ToString)
                        Else
                            Val.Add(DBNull.Value)
                        End If
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.Char)
                        Size.Add(6)
                        Arr.Add("PROPERTYIDS")
                        If strPropID <> "" Then
                            Val.Add(strPropID)
                        Else
                            Val.Add(DBNull.Value)
                        End If
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.VarChar)
                        Size.Add(1000)
                        Arr.Add("PROPERTYVALS")
                        If strPropVal <> "" Then
                            Val.Add(strPropVal)
                        Else
                            Val.Add(DBNull.Value)
                        End If
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.VarChar)
                        Size.Add(1000)
                        ' The three date parameters are sent as DBNull.
                        Arr.Add("CREATEDDATE")
                        Val.Add(DBNull.Value)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.DateTime)
                        Size.Add(8)
                        Arr.Add("MODIFIEDDATE")
                        Val.Add(DBNull.Value)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.DateTime)
                        Size.Add(8)
                        Arr.Add("ACCESSEDDATE")
                        Val.Add(DBNull.Value)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.DateTime)
                        Size.Add(8)
                        ' FOLDERID is the only parameter with direction 2. The new folder's id is
                        ' read back from storeProcResult(0) after the call.
                        Arr.Add("FOLDERID")
                        Val.Add(DBNull.Value)
                        Direction.Add(2)
                        SQLTYPE.Add(SqlDbType.Char)
                        Size.Add(10)
                        Arr.Add("ICONID")
                        ' ICONID is always 1. It is passed as a Short but declared as
                        ' SqlDbType.Int with size 2.
                        Val.Add(CShort(1))
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.Int)
                        Size.Add(2)
                        Arr.Add("ALERTFLAG")
                        Val.Add(False)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.Bit)
                        Size.Add(1)
                        Arr.Add("ALERTNAME")
                        Val.Add(DBNull.Value)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.NVarChar)
                        Size.Add(250)
                        Arr.Add("ALERTVALUE")
                        Val.Add(DBNull.Value)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.VarChar)
                        Size.Add(1000)
                        Arr.Add("FREQTYPE")
                        Val.Add(DBNull.Value)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.VarChar)
                        Size.Add(20)
                        Arr.Add("FREQDAY")
                        Val.Add(DBNull.Value)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.VarChar)
                        Size.Add(10)
                        Arr.Add("FREQTIME")
                        Val.Add(DBNull.Value)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.VarChar)
                        Size.Add(10)
                        Arr.Add("NOTES")
                        Val.Add(DBNull.Value)
                        Direction.Add(1)
                        SQLTYPE.Add(SqlDbType.NVarChar)
                        Size.Add(0)
                        ' Runs once per top-level template folder. Each call creates one folder
                        ' under FHEAD using the lists built above.
                        objDB.storeProcedureNonQuery("NEWFOLDER", Arr, Val, Direction, storeProcResult, SQLTYPE, Size)
                        ' FilefolderId is overwritten on each pass. Only the id of the folder just
                        ' created is used in the two steps that follow.
                        FilefolderId = storeProcResult(0)
                        ' The lists are cleared and then replaced. The two-list call below
                        ' therefore gets new Arr and Val objects holding just its own two entries.
                        Arr.Clear()
                        Val.Clear()
                        Direction.Clear()
                        storeProcResult.Clear()
                        SQLTYPE.Clear()
                        Size.Clear()

                        Arr = New ArrayList
                        Val = New ArrayList
                        Arr.Add("FILEFOLDERID")
                        Val.Add(FilefolderId)
                        Arr.Add("FILEFOLDERTEMPLATEID")
                        Val.Add(objDsFolderTemplate.Tables("FolderTemplate").Rows(i)("FILEFOLDERID").ToString)
                        ' Records which template folder the new folder was made from. This uses
                        ' the overload that takes only names and values, with no direction, type
                        ' or size lists.
                        objDB.storeProcedureNonQuery("NEW_FOLDERTEMPLATEASSIGN", Arr, Val)
                        Arr.Clear()
                        Val.Clear()

                        ' Hands the template folder's id and the newly created folder's id to
                        ' InsertTemplateSubFolder. This happens before the loop moves to the next
                        ' top-level template folder.
                        InsertTemplateSubFolder(objDsFolderTemplate.Tables("FolderTemplate").Rows(i)("FILEFOLDERID").ToString, FilefolderId)


                    Next i
                End If
            End If
        Catch ex As Exception
            ' The full exception text is always written to the log, whichever form the user sees.
            WriteLog(ex.ToString)
            ' When show_error is True, a plain MessageBox shows the full exception text including
            ' the stack trace. Otherwise an XtraMessageBox shows only the message under the client
            ' title.
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            Else
                XtraMessageBox.Show(ex.Message, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
End Class
End Namespace
