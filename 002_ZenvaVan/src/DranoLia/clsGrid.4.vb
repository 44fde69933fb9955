' Fills the explorer grid with the contents of a folder, from either a local disk path or a folder
' stored in the Firebird database. Both fill methods start from GridTable() and add a ".." row
' tagged "a", then folder rows tagged "b" and file rows tagged "c". They then bind the table to
' gdExplorer, store it in objMain.ActiveTable, and attach the iconCombo and imgFlag editors to the
' Icon and FLAGICON columns. The database path first loads the folder's property list into
' blnShowProperty and arrPropList, which ShowProperty reads afterwards; for each file,
' ShowProperty adds any missing property columns and creates that file's row. Thumbnailabort
' always returns False.
Imports System.IO
Imports FirebirdSql.Data.FirebirdClient
Imports System.Data
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors


Namespace DranoLia
Partial Public Class clsGrid

    ' <summary>
    ' Fill grid with the folders and files of a local path
    ' </summary>
    ' <param name="node">Specify working treelist node</param>
    Private Sub FillFolderLC(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        ' Declared outside the Try so the Finally block can still bind whatever rows were added
        ' before an exception, giving a partial listing.
        Dim dtRecentFiles As DataTable
        Try
            dtRecentFiles = GridTable()
            Dim drRecentFile As DataRow
            drRecentFile = dtRecentFiles.NewRow
            ' The ".." row has no Path or ID; its Picture is looked up in imglstMain by the same
            ' index 7 stored in Icon.
            drRecentFile("Name") = ".."
            drRecentFile("Tag") = "a"
            drRecentFile("Icon") = 7
            drRecentFile("Picture") = objMain.imglstMain.Images.Item(drRecentFile("Icon"))
            drRecentFile("FLAGICON") = -1
            dtRecentFiles.Rows.Add(drRecentFile)

            Dim dirInfo As System.IO.DirectoryInfo
            Dim strPath As String()
            ' GetDirectories and GetFiles throw when the path is missing or the drive is not
            ' ready; the Catch below turns those two cases into user messages.
            strPath = System.IO.Directory.GetDirectories(node.Item("Path"))
            For Each strName As String In strPath
                dirInfo = New IO.DirectoryInfo(strName)
                ' When ShowHiddenFolder is 2, folders whose attributes are exactly
                ' Directory+Hidden or Directory+ReadOnly+Hidden are skipped too. The tests are
                ' exact equality, so a hidden folder that also carries Archive (16+2+32 = 50, not
                ' 18) is still listed. Any other setting applies only the first test.
                If ShowHiddenFolder = 2 Then
                    If ((dirInfo.Attributes <> "&H2416") And _
                               (dirInfo.Attributes <> (FileAttributes.Directory + FileAttributes.Hidden)) And _
                                (dirInfo.Attributes <> (FileAttributes.Directory + FileAttributes.ReadOnly + FileAttributes.Hidden))) Then
                        ' Folder rows have no Size or Display Size, use icon 0 and the second
                        ' card-view image, and store the folder name as ID.
                        drRecentFile = dtRecentFiles.NewRow
                        drRecentFile("Name") = dirInfo.Name
                        drRecentFile("Created Date") = dirInfo.CreationTime
                        drRecentFile("Modified Date") = dirInfo.LastWriteTime
                        drRecentFile("Accessed Date") = dirInfo.LastAccessTime
                        drRecentFile("Path") = strName
                        drRecentFile("Icon") = 0
                        drRecentFile("Tag") = "b"
                        drRecentFile("ID") = dirInfo.Name
                        drRecentFile("Picture") = objMain.imglstcardview.Images(1)
                        drRecentFile("FLAGICON") = -1
                        dtRecentFiles.Rows.Add(drRecentFile)
                    End If
                Else
                    ' Same row as the branch above, but hidden folders are not filtered out here.
                    If (dirInfo.Attributes <> "&H2416") Then
                        drRecentFile = dtRecentFiles.NewRow
                        drRecentFile("Name") = dirInfo.Name
                        drRecentFile("Created Date") = dirInfo.CreationTime
                        drRecentFile("Modified Date") = dirInfo.LastWriteTime
                        drRecentFile("Accessed Date") = dirInfo.LastAccessTime
                        drRecentFile("Path") = strName
                        drRecentFile("Icon") = 0
                        drRecentFile("Tag") = "b"
                        drRecentFile("ID") = dirInfo.Name
                        drRecentFile("Picture") = objMain.imglstcardview.Images(1)
                        drRecentFile("FLAGICON") = -1
                        dtRecentFiles.Rows.Add(drRecentFile)
                    End If
                End If
                dirInfo = Nothing
            Next

            Dim arrFiles As String()
            Dim FileInfo As FileInfo
            Dim strExntsion As String
            Dim strFileName As String
            Dim strMessageBoxCaption As String

            arrFiles = System.IO.Directory.GetFiles(node.Item("Path"))
            For Each strName As String In arrFiles
                drRecentFile = dtRecentFiles.NewRow
                FileInfo = New FileInfo(strName)

                drRecentFile("Name") = FileInfo.Name
                drRecentFile("Size") = FileInfo.Length
                strFileName = FileInfo.Length
                ' Bytes are divided by 1024 and rounded by CInt, which rounds halves to even: 1536
                ' bytes gives 1.5, shown as "2 KB", and 2560 bytes gives 2.5, shown as "2 KB".
                ' Anything under 512 bytes, an empty file included, rounds to "0 KB" and is shown
                ' as "1 KB".
                strFileName = CInt(Val(strFileName) / 1024).ToString & " " & "KB"
                If (strFileName = "0" & " " & "KB") Then
                    drRecentFile("Display Size") = "1 KB"
                Else
                    drRecentFile("Display Size") = strFileName
                End If
                FileInfo.GetType()
                strExntsion = FileInfo.Extension
                drRecentFile("Icon") = GetIconIDX(strExntsion)
                strMessageBoxCaption = FileInfo.FullName
                ' The Icon column ends up holding the index returned by GetLocalIcon for the
                ' file's full path; iconCombo, set up in Finally, draws it.
                drRecentFile("Icon") = GetLocalIcon(FileInfo.FullName)

                drRecentFile("Created Date") = FileInfo.CreationTime
                drRecentFile("Modified Date") = FileInfo.LastWriteTime
                drRecentFile("Accessed Date") = FileInfo.LastAccessTime
                drRecentFile("Path") = strName
                drRecentFile("ID") = FileInfo.Name
                drRecentFile("Tag") = "c"
                ' Local files get no Picture or Thumbnail, unlike database files, which get one or
                ' the other.
                drRecentFile("Picture") = DBNull.Value
                drRecentFile("Thumbnail") = DBNull.Value
                drRecentFile("FLAGICON") = -1
                dtRecentFiles.Rows.Add(drRecentFile)

                FileInfo = Nothing

            Next

        Catch D As Exception
            ' Every exception is logged. Only two messages, matched by their text, get a user box:
            ' a "device is not ready" error is shown as is, and a missing path is shown as message
            ' A112. Show_Error adds the raw exception.
            WriteLog(D.ToString)
            If D.Message.Trim = "The device is not ready." Then
                DevExpress.XtraEditors.XtraMessageBox.Show(D.Message.Trim, strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf D.Message.StartsWith("Could not find a part of the path", StringComparison.Ordinal) Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A112"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            If Show_Error Then
                MsgBox(D.ToString)
            End If
        Finally
            ' This runs on success and on failure, so the grid always shows the table as filled so
            ' far. FLAGICON is hidden here (VisibleIndex -1) because local items carry no flags.
            gdExplorer.DataSource = dtRecentFiles
            objMain.ActiveTable = dtRecentFiles
            gdExplorer.RepositoryItems.Add(iconCombo)
            gvExplorer.Columns.Item("Icon").ColumnEdit = iconCombo
            gvExplorer.Columns.Item("Icon").VisibleIndex = 0
            gdExplorer.RepositoryItems.Add(imgFlag)
            gvExplorer.Columns.Item("FLAGICON").OptionsColumn.AllowEdit = True
            gvExplorer.Columns.Item("FLAGICON").ColumnEdit = imgFlag
            gvExplorer.Columns.Item("FLAGICON").OptionsColumn.AllowEdit = False
            gvExplorer.Columns.Item("FLAGICON").OptionsColumn.ShowCaption = False
            gvExplorer.Columns.Item("FLAGICON").VisibleIndex = -1
            objMain.gvActiveView = gvExplorer
        End Try
    End Sub


    ' <summary>
    ' In this module , we will fill grids with files and their properties.
    ' </summary>
    ' <param name="node">TreeListNode</param>
    Private Sub FillFoldersFiles(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        ' strParam holds the stored-procedure parameter names and arrFolderParam the matching
        ' values, paired by position.
        Dim strParam As Collections.ArrayList
        Dim arrList As New Collections.ArrayList
        Dim arrFolderParam As Collections.ArrayList
        Dim intvalue As Integer = 1
        Try
            Dim dtExplorer As DataTable
            dtExplorer = GridTable()

            Dim drExplorer As DataRow
            drExplorer = dtExplorer.NewRow
            drExplorer("Name") = ".."
            drExplorer("Tag") = "a"
            drExplorer("Icon") = 7
            drExplorer("Picture") = objMain.imglstMain.Images.Item(7)
            dtExplorer.Rows.Add(drExplorer)

            ' Only the last segment of the node path is checked. If it is not found, message A44
            ' is shown, and the table is still bound below with only its ".." row.
            If IsFileFolderExist(System.IO.Path.GetFileName(node("Path"))) Then
                strParam = New Collections.ArrayList
                strParam.Add("INTID")
                strParam.Add("FLID")
                strParam.Add("UID")

                arrFolderParam = New Collections.ArrayList
                arrFolderParam.Add(3)
                ' Nodes whose Tag starts with "DR" are identified by their Path; any other node
                ' uses its Tag as the folder id. That id becomes FLID/FFID and the FOLDERID in the
                ' queries below.
                If Mid(node.Tag, 1, 2) = "DR" Then
                    arrFolderParam.Add(node("Path"))
                Else
                    arrFolderParam.Add(node.Tag)
                End If
                arrFolderParam.Add(strUserId)

                Dim dtPropListName As DataSet
                ' Loads the property ids the current user chose to show for this folder, except
                ' TH0000, in ORDERID order; quotes are doubled for the SQL literals. With any
                ' rows, arrPropList is rebuilt, and ShowProperty later uses it to decide which
                ' property columns to add.
                dtPropListName = objDB.cmdDataset("Select PropertyID from FOLDERSETTING WHERE FOLDERID ='" & arrFolderParam(1).ToString.Replace("'", "''") & "' and USERID ='" & strUserId.Trim.Replace("'", "''") & "'and propertyid <>'TH0000' order by orderid")
                If dtPropListName.Tables(0).Rows.Count > 0 Then
                    blnShowProperty = True
                    arrPropList = New ArrayList
                    For i As Integer = 0 To dtPropListName.Tables(0).Rows.Count - 1
                        arrPropList.Add(dtPropListName.Tables(0).Rows(i).Item(0))
                    Next

                Else
                    blnShowProperty = False
                End If
                dtPropListName.Clear()
                dtPropListName.Dispose()
                ' SELECTDRFL returns one row per subfolder. Its Path is the node path plus "\" and
                ' the DFID, so database entries carry an id-based path rather than a disk path.
                Using drReaderDR As FbDataReader = objDB.storeProcedureReader("SELECTDRFL", strParam, arrFolderParam)
                While drReaderDR.Read
                    drExplorer = dtExplorer.NewRow
                    drExplorer("Name") = drReaderDR("DFNAME")
                    drExplorer("Description") = drReaderDR("DFDESC")
                    drExplorer("Created Date") = drReaderDR("CRDATE")
                    drExplorer("Modified Date") = drReaderDR("MDDATE")
                    drExplorer("Accessed Date") = drReaderDR("ACDATE")
                    drExplorer("Path") = node("Path") & "\" & drReaderDR("DFID")
                    drExplorer("ID") = drReaderDR("DFID")
                    drExplorer("Tag") = "b"
                    drExplorer("Check out") = drReaderDR("CKOUT")
                    drExplorer("Out By") = drReaderDR("CKNAME")
                    ' Folder icon: 19 when the folder is checked out by the current user, 15 when
                    ' it is checked out by someone else, 0 when it is not checked out.
                    If IsCheckOut(drReaderDR("DFID")) Then
                        If IsCheckoutByMe(drReaderDR("DFID")) Then
                            drExplorer("Icon") = 19
                        Else
                            drExplorer("Icon") = 15
                        End If
                    Else
                        drExplorer("Icon") = 0
                    End If
                    drExplorer("Picture") = objMain.imglstcardview.Images(1)

                    Dim intIconID As Integer = -1
                    ' If several flags are assigned, the last row read wins for both FLAGICON and
                    ' FLAGNAME; with none, FLAGICON is -1 and FLAGNAME stays empty.
                    Using Dr As FbDataReader = objDB.cmdExecuteReader("select FLAGMASTER.FLAGIMAGEID,FLAGMASTER.FLGNAME from flagmaster ,flagassign  where flagmaster.flagid = flagassign.flagid and flagassign.FOLDERID = '" & drReaderDR("DFID").ToString.Replace("'", "''") & "'")
                    While Dr.Read
                        intIconID = CInt(Dr.Item(0))
                        drExplorer("FLAGNAME") = Dr.Item(1)
                    End While
                    If intIconID <> -1 Then
                        drExplorer("FLAGICON") = intIconID
                    Else
                        drExplorer("FLAGICON") = -1
                    End If

                    End Using
                    dtExplorer.Rows.Add(drExplorer)

                End While
                End Using
                objDB.fbCmd.Dispose()

                ' FILLFOLDERFILES takes the same values as SELECTDRFL; only the second parameter's
                ' name changes to FFID.
                strParam(1) = "FFID"
                dsFile = New DataSet
                dsFile = objDB.storeProcedureDataset("FILLFOLDERFILES", strParam, arrFolderParam, "Property")
                For intFileCount As Integer = 0 To dsFile.Tables(0).Rows.Count - 1


                    ' With folder properties enabled, ShowProperty replaces drExplorer (passed
                    ' ByRef) with a new row. Before doing so it adds any missing property columns
                    ' to dtExplorer and fills in this file's property values. Either way,
                    ' drExplorer is a fresh detached row before the standard columns are set.
                    If blnShowProperty Then
                        ShowProperty(dsFile.Tables(0).Rows(intFileCount)("FDID"), drExplorer, dtExplorer, arrList, arrFolderParam(1))
                    Else
                        drExplorer = dtExplorer.NewRow
                    End If
                    drExplorer("Name") = dsFile.Tables(0).Rows(intFileCount).Item("FFNAME")
                    drExplorer("Description") = dsFile.Tables(0).Rows(intFileCount).Item("FFDESC")
                    drExplorer("Size") = Val(dsFile.Tables(0).Rows(intFileCount).Item("FSIZE"))
                    Dim strSizeText As String = dsFile.Tables(0).Rows(intFileCount).Item("FSIZE").ToString()
                    ' Same KB rounding as for local files: 700 bytes becomes "1 KB", 0 bytes
                    ' becomes "0 KB" and is then shown as "1 KB".
                    strSizeText = CInt(Val(strSizeText) / 1024).ToString & " " & "KB"
                    If (strSizeText = "0" & " " & "KB") Then
                        drExplorer("Display Size") = "1 KB"
                    Else
                        drExplorer("Display Size") = strSizeText
                    End If

                    Dim strFileName As String
                    strFileName = dsFile.Tables(0).Rows(intFileCount).Item("FFNAME")
                    Dim intIconID As Integer = 0
                    Dim blnLinkIcon As Boolean = False
                    Dim strExntsion As String
                    strExntsion = System.IO.Path.GetExtension(strFileName)
                    drExplorer("Extension") = strExntsion

                    ' For shortcuts, the icon follows the target's extension: "report.pdf.lnk"
                    ' gives ".pdf" with blnLinkIcon set, and "x.lnk" gives an empty extension. The
                    ' Extension column keeps ".lnk".
                    If strExntsion = ".lnk" Then
                        strExntsion = System.IO.Path.GetExtension(System.IO.Path.GetFileNameWithoutExtension(strFileName))
                        blnLinkIcon = True
                    End If

                    ' The check-out state is passed to GetIconIDX as 1 (checked out by the current
                    ' user), 2 (checked out by someone else) or 0 (not checked out).
                    If IsCheckOut(dsFile.Tables(0).Rows(intFileCount)("FDID")) Then
                        If IsCheckoutByMe(dsFile.Tables(0).Rows(intFileCount)("FDID")) Then
                            intIconID = 1
                        Else
                            intIconID = 2
                        End If
                    Else
                        intIconID = 0
                    End If
                    drExplorer("Check out") = dsFile.Tables(0).Rows(intFileCount).Item("CKOUT")
                    drExplorer("Out By") = dsFile.Tables(0).Rows(intFileCount).Item("CKNAME")
                    drExplorer("Icon") = GetIconIDX(strExntsion, intIconID, blnLinkIcon)
                    drExplorer("Created Date") = dsFile.Tables(0).Rows(intFileCount).Item("FFCDATE")
                    drExplorer("Modified Date") = dsFile.Tables(0).Rows(intFileCount).Item("FFMDATE")
                    drExplorer("Accessed Date") = dsFile.Tables(0).Rows(intFileCount).Item("FFADATE")
                    drExplorer("Path") = node("Path") & "\" & dsFile.Tables(0).Rows(intFileCount).Item("FDID")
                    drExplorer("ID") = dsFile.Tables(0).Rows(intFileCount).Item("FDID")
                    ' The Version cell is blank for one version or fewer, so 1 shows " " and 3
                    ' shows 3.
                    drExplorer("Version") = IIf(dsFile.Tables(0).Rows(intFileCount).Item("VERSIONS") <= 1, " ", dsFile.Tables(0).Rows(intFileCount).Item("VERSIONS"))
                    drExplorer("Tag") = "c"
                    drExplorer("Thumbnail") = dsFile.Tables(0).Rows(intFileCount).Item("Thumbnail")
                    drExplorer("Notes") = dsFile.Tables(0).Rows(intFileCount).Item("Notes")
                    drExplorer("LinkTo") = dsFile.Tables(0).Rows(intFileCount).Item("LinkTo")

                    ' Picture is filled from the large extension icon only when there is no stored
                    ' thumbnail; for shortcuts, the target's extension is used.
                    If dsFile.Tables(0).Rows(intFileCount).Item("Thumbnail") Is DBNull.Value Then
                        Dim objIcon As Image
                        objIcon = getLargeIcon(strExntsion)
                        drExplorer("Picture") = objIcon
                    End If
                    ' A page count of "0" is not copied, so that cell stays empty.
                    If dsFile.Tables(0).Rows(intFileCount).Item("PageCount").ToString() <> "0" Then
                        drExplorer("PageCount") = dsFile.Tables(0).Rows(intFileCount).Item("PageCount")
                    End If
                    Dim intIconID1 As Integer = -1
                    Dim dr1 As FbDataReader
                    ' Same flag rule as for folders: the last assigned flag wins, and -1 means
                    ' none. This reader is closed explicitly after the loop.
                    dr1 = objDB.cmdExecuteReader("select FLAGMASTER.FLAGIMAGEID,FLAGMASTER.FLGNAME from flagmaster ,flagassign  where flagmaster.flagid = flagassign.flagid and flagassign.FILEID = '" & dsFile.Tables(0).Rows(intFileCount).Item("FDID").ToString.Replace("'", "''") & "'")
                    While dr1.Read
                        intIconID1 = CInt(dr1.Item(0))
                        drExplorer("FLAGNAME") = dr1.Item(1)
                    End While
                    If intIconID1 <> -1 Then
                        drExplorer("FLAGICON") = intIconID1
                    Else
                        drExplorer("FLAGICON") = -1
                    End If

                    dr1.Close()
                    dtExplorer.Rows.Add(drExplorer)

                Next

                ' dsFile is a shared field; it is cleared and disposed once every file row has
                ' been copied into dtExplorer.
                dsFile.Clear()
                dsFile.Dispose()
                iconCombo.SmallImages = iconList
            Else
                XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' The previous active table is emptied before it is replaced, unless the selected tab
            ' is tagged "<New Tab>". This also runs when the folder was not found.
            If objMain.tcMain.SelectedTabPage.Tag <> "<New Tab>" Then objMain.ActiveTable.Clear()
            gdExplorer.DataSource = dtExplorer
            objMain.ActiveTable = dtExplorer
            gdExplorer.RepositoryItems.Add(iconCombo)
            ' gvExplorer is re-read from the grid's MainView after binding, so the column settings
            ' below apply to the current view. FLAGICON is shown at position 1 here, next to Icon.
            gvExplorer = gdExplorer.MainView
            objMain.gvActiveView = gvExplorer
            gvExplorer.Columns.Item("Icon").OptionsColumn.AllowEdit = True
            gvExplorer.Columns.Item("Icon").ColumnEdit = iconCombo
            gvExplorer.Columns.Item("Icon").OptionsColumn.AllowEdit = False
            gvExplorer.Columns.Item("Icon").VisibleIndex = 0
            gvExplorer.Columns.Item("Icon").OptionsColumn.ShowCaption = False
            gdExplorer.RepositoryItems.Add(imgFlag)
            gvExplorer.Columns.Item("FLAGICON").OptionsColumn.AllowEdit = True
            gvExplorer.Columns.Item("FLAGICON").ColumnEdit = imgFlag
            gvExplorer.Columns.Item("FLAGICON").OptionsColumn.AllowEdit = False
            gvExplorer.Columns.Item("FLAGICON").OptionsColumn.ShowCaption = False
            gvExplorer.Columns.Item("FLAGICON").OptionsColumn.AllowSize = False
            gvExplorer.Columns.Item("FLAGICON").VisibleIndex = 1

        Catch ex As Exception
            ' Unlike FillFolderLC, a failure here skips the binding above, so the grid keeps its
            ' previous contents.
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            strParam = Nothing
            arrFolderParam = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Builds the row for one file. The first pass adds a typed column for each of the file's
    ''' properties listed in arrPropList. The second pass creates drProperty from dtTab and assigns
    ''' the values by property name. The caller then fills the standard columns and adds the row.
    ''' </summary>
    Private Sub ShowProperty(ByVal strFileID As String, ByRef drProperty As DataRow, ByVal dtTab As DataTable, ByRef arrList As Collections.ArrayList, ByVal strFolderID As String)
        Try
            Dim strSQL As String
            ' Joins the file's stored values with the current user's settings for this folder. The
            ' GROUP BY collapses duplicate join rows, and the ORDER BY keeps the user's column
            ' order.
            strSQL = "SELECT PROPERTIES.PROPERTYNAME, PROPERTIES.PROPERTYID, FILEPROFILE.PROPERTYVALUE , PROPERTIES.DATATYPE " & _
             " FROM (FILEPROFILE INNER JOIN FOLDERSETTING ON FILEPROFILE.PROPERTYID = FOLDERSETTING.PROPERTYID) INNER JOIN PROPERTIES ON (FILEPROFILE.PROPERTYID = PROPERTIES.PROPERTYID) AND (FOLDERSETTING.PROPERTYID = PROPERTIES.PROPERTYID) " & _
             " WHERE(((FILEPROFILE.FILEID) = '" & strFileID.ToString().Replace("'", "''") & "')) AND FOLDERSETTING.FOLDERID = '" & strFolderID.Replace("'", "''") & "' AND FOLDERSETTING.USERID = '" & strUserId.Trim.Replace("'", "''") & "' " & _
             " GROUP BY PROPERTIES.PROPERTYNAME, PROPERTIES.PROPERTYID, FILEPROFILE.PROPERTYVALUE, FOLDERSETTING.ORDERID,PROPERTIES.DATATYPE " & _
             " ORDER BY FOLDERSETTING.ORDERID;"

            Dim dsPropertyList As DataSet
            dsPropertyList = objDB.cmdDataset(strSQL)

            Dim dtColumns As DataColumn
            For i As Integer = 0 To dsPropertyList.Tables(0).Rows.Count - 1


                ' A column is added only when the property id is in arrPropList and no column with
                ' that property name exists yet. Columns are keyed by name, so two properties
                ' sharing a name share one column.
                For c As Integer = 0 To arrPropList.Count - 1
                    If arrPropList.Item(c).ToString() = dsPropertyList.Tables(0).Rows(i).Item(1).ToString() Then
                        If Not dtTab.Columns.Contains(dsPropertyList.Tables(0).Rows(i).Item(0).ToString()) Then

                            'Datatype added
                            'If property got "date" data type,changing the column type from string to datetime for filtering and sorting purpose
                            If dsPropertyList.Tables(0).Rows(i).Item("DATATYPE").ToString() = "Date" Then
                                ' Date properties become DateTime columns and Numeric ones Double,
                                ' so they filter and sort by value; every other data type is
                                ' stored as text.
                                dtColumns = New DataColumn(dsPropertyList.Tables(0).Rows(i).Item(0).ToString(), Type.GetType("System.DateTime"))
                            ElseIf dsPropertyList.Tables(0).Rows(i).Item("DATATYPE").ToString() = "Numeric" Then
                                dtColumns = New DataColumn(dsPropertyList.Tables(0).Rows(i).Item(0).ToString(), Type.GetType("System.Double"))
                            Else
                                dtColumns = New DataColumn(dsPropertyList.Tables(0).Rows(i).Item(0).ToString(), Type.GetType("System.String"))
                            End If

                            dtTab.Columns.Add(dtColumns)
                        End If

                    End If
                Next
            Next

            ' The row is created only after the column pass, so every property column exists when
            ' values are assigned by name.
            drProperty = dtTab.NewRow()

            For j As Integer = 0 To dsPropertyList.Tables(0).Rows.Count - 1
                If dtTab.Columns.Contains(dsPropertyList.Tables(0).Rows(j).Item(0).ToString()) Then
                    If dsPropertyList.Tables(0).Rows(j).Item(3).ToString() = "Date" Then
                        'Datatype added
                        If dsPropertyList.Tables(0).Rows(j).Item(2).ToString.Trim <> "" Then
                            Dim strDate As String = dsPropertyList.Tables(0).Rows(j).Item(2).ToString()
                            Dim Dates As String()
                            Dates = strDate.Split("/")
                            Dim thedate As Date
                            ' The stored text is read as month/day/year split on "/". The Date
                            ' constructor takes year, month, day, so Dates(2), Dates(0), Dates(1)
                            ' are passed in that order. Text in any other layout throws and is
                            ' logged in the Catch just below; that value is left empty.
                            Try
                                thedate = New Date(CInt(Dates(2)), CInt(Dates(0)), CInt(Dates(1)))
                                drProperty.Item(dsPropertyList.Tables(0).Rows(j).Item(0).ToString()) = thedate
                            Catch exDate As Exception
                                WriteLog(exDate.ToString)
                            End Try
                        End If
                    Else
                        ' Non-date values are assigned as text; for a Numeric column the DataTable
                        ' converts the text to Double. Text that cannot be converted throws into
                        ' the outer Catch.
                        drProperty.Item(dsPropertyList.Tables(0).Rows(j).Item(0).ToString()) = dsPropertyList.Tables(0).Rows(j).Item(2).ToString()
                    End If
                End If
            Next

            dsPropertyList.Clear()
            dsPropertyList.Dispose()
        Catch ex As Exception
            ' If the failure came before the NewRow above, drProperty still holds the previous
            ' file's row, which is already in the table. A fresh row is made so the caller does
            ' not overwrite and re-add it. A detached row filled part way is kept with the values
            ' set so far.
            If drProperty Is Nothing OrElse drProperty.RowState <> DataRowState.Detached Then drProperty = dtTab.NewRow()
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Always returns False.
    ''' </summary>
    Private Function Thumbnailabort() As Boolean
        Return False
    End Function

End Class
End Namespace
