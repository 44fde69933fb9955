Imports ZenvaVan.MelraNexDMS
Imports ZenvaVan.MelraNexDMSCABINET
Imports Microsoft.Win32
Imports System.IO
Imports DevExpress.XtraEditors
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Filters the first table of the dataset by the size or creation-date criterion picked on the
    ''' form. Matching rows are copied into a new table that replaces the original, so the caller's
    ''' dataset afterwards holds only those rows.
    ''' </summary>
    Private Sub getLinqData(ByRef dstemp As DataSet)
        Dim query As EnumerableRowCollection(Of DataRow) = Nothing
        Dim dtNewData As New DataTable
        Try
            If dstemp Is Nothing Then
                Return
            End If

            ' Numeric criteria are tested against the "Size" column. cmbCriteria index 0 means
            ' equal, 1 means greater than and 2 means less than.
            If strDataType = "Numeric" Then
                Try
                    If cmbCriteria.SelectedIndex = 0 Then ''Equals
                        query = From obj In dstemp.Tables(0) _
                                Where obj.Item("Size").ToString = txtintsearchtext.Value _
                                Select obj

                    ElseIf cmbCriteria.SelectedIndex = 1 Then ''Greate Than(>)
                        query = From obj In dstemp.Tables(0) _
                                Where obj.Item("Size").ToString > txtintsearchtext.Value _
                                Select obj

                    ElseIf cmbCriteria.SelectedIndex = 2 Then ''Less Than(<)
                        query = From obj In dstemp.Tables(0) _
                                Where obj.Item("Size").ToString < txtintsearchtext.Value _
                                Select obj
                    End If
                Catch ex As Exception
                    ' A failure while building the query leaves query as Nothing, so the method
                    ' returns at the check below and the dataset is left as it was.
                    WriteLog(ex.ToString)
                    If (show_error = True) Then
                        MsgBox(ex.ToString)
                    End If
                End Try
            ElseIf strDataType = "Date" Then
                Try
                    ' Index 0 compares only the date parts, so a row created at 14:30 on the
                    ' picked day still matches.
                    If cmbCriteria.SelectedIndex = 0 Then ''Equals
                        ' AndAlso skips rows with an empty "Created Date" before CDate runs on
                        ' them.
                        query = From obj In dstemp.Tables(0) _
                                Where obj.Item("Created Date").ToString <> "" AndAlso CDate(obj.Item("Created Date")).Date = dtpSearch1.Value.Date _
                                Select obj
                    ElseIf cmbCriteria.SelectedIndex = 1 Then ''Equals
                        query = From obj In dstemp.Tables(0) _
                                Where obj.Item("Created Date").ToString < dtpSearch1.Value _
                                Select obj
                    ElseIf cmbCriteria.SelectedIndex = 2 Then ''Less Than(<)
                        query = From obj In dstemp.Tables(0) _
                                Where obj.Item("Created Date").ToString > dtpSearch1.Value _
                                Select obj
                    End If
                Catch ex As Exception
                    WriteLog(ex.ToString)
                    If (show_error = True) Then
                        MsgBox(ex.ToString)
                    End If
                End Try
            End If

            ' Query stays Nothing for any other data type, for a criteria index outside 0 to 2, or
            ' after a build error. In each case the table is not replaced.
            If query Is Nothing Then
                Return
            End If

            ' Clone copies the schema only, without rows, so the per-column copy below lines up by
            ' name.
            dtNewData = dstemp.Tables(0).Clone()
            ' LINQ queries run when they are enumerated, so the Where tests run in this loop.
            ' Errors raised here, such as a CDate failure, go to the outer Catch before the
            ' original table is removed.
            For Each row As DataRow In query
                Dim newRow As DataRow = dtNewData.NewRow()
                For Each col As DataColumn In dtNewData.Columns
                    newRow(col.ColumnName) = row(col.ColumnName)
                Next
                dtNewData.Rows.Add(newRow)
            Next
            ' The original table is removed only after the copy is complete. The filtered copy is
            ' then added to the same dataset instance the caller holds.
            dstemp.Tables.Remove(dstemp.Tables(0))
            dstemp.Tables.Add(dtNewData)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error = True) Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub 'getLinqData


    ''' <summary>
    ''' Searches every file version in the database with the criteria in strSearchTextForVN and
    ''' appends one row per new container ID to dtSearchTab. A row is added only when the user has
    ''' list rights and the item's path lies under the current search path.
    ''' </summary>
    Private Sub SearchInAllversionFromDB()
        Try
            Dim strSearch As String
            Dim dsSearch As DataSet
            Dim strSearchData As String
            Dim row As DataRow
            Dim strFindRow As String
            Dim strSortRow As String
            Dim arrSplit() As String
            Dim intIndex As Integer
            Dim strTemp As String

            ' The criteria text is upper-cased and the bare column names are qualified, because
            ' both joined tables are queried. For example, "filename like '%a%'" becomes
            ' "CONTAINER.FILENAME LIKE '%A%'", and the literal is upper-cased too.
            strSearchTextForVN = strSearchTextForVN.ToUpper
            strSearchTextForVN = strSearchTextForVN.Replace("FILENAME", "CONTAINER.FILENAME")
            strSearchTextForVN = strSearchTextForVN.Replace("FILEDESC", "CONTAINER.FILEDESC")
            strSearchTextForVN = strSearchTextForVN.Replace("OWNERID", "FILEVERSION.USERID")
            strSearchTextForVN = strSearchTextForVN.Replace("FILESIZE", "FILEVERSION.FILESIZE")
            strSearchTextForVN = strSearchTextForVN.Replace("VERSIONNOTE", "FILEVERSION.VERSIONNOTE")

            ' A version is joined to its container when the first 10 characters of its FILEID
            ' equal the container's FILEID. Later code reads columns by position: Item(0) is
            ' FILEVERSION.FILEID and Item(4) is FILEVERSION.FILESIZE.
            strSearch = "SELECT FILEVERSION.FILEID, FILEVERSION.USERID, FILEVERSION.VERSIONNOTE, FILEVERSION.FILECREATEDATE,FILEVERSION.FILESIZE,FILEVERSION.THUMBNAIL,CONTAINER.*  FROM FILEVERSION ,CONTAINER  WHERE " & strSearchTextForVN & " AND  SUBSTRING(FILEVERSION.FILEID,1,10) = CONTAINER.FILEID"
            dsSearch = objDB.cmdDataset(strSearch)

            For intCounter As Integer = 0 To dsSearch.Tables(0).Rows.Count - 1

                ' blnSearchThread acts as a stop flag checked before each result row. Rows already
                ' added stay in dtSearchTab.
                If blnSearchThread = True Then
                    Exit Sub
                End If
                strSearchData = CType(dsSearch.Tables(0).Rows(intCounter).Item(0), String)

                ' Looks for an existing row whose ID equals the 10-character container prefix. A
                ' new row is built only when none is found, and the sort order does not matter
                ' because only the count is used.
                strFindRow = "ID ='" & strSearchData.Substring(0, 10) & "'"
                strSortRow = "ID DESC"
                Dim rowCheck() As DataRow = dtSearchTab.Select(strFindRow, strSortRow)

                Dim count As Integer

                count = rowCheck.Count()

                If count = 0 Then
                    Dim shareInParent As Boolean
                    ' Rows the user has no RIGHT.LIST permission on are skipped silently.
                    If FileFolderRight("", "", RIGHT.LIST, CType(dsSearch.Tables(0).Rows(intCounter).Item(0), String), Nothing) = True Then

                        Dim strPath As String = GetPath(dsSearch.Tables(0).Rows(intCounter).Item(0).ToString.Substring(0, 10), "N")
                        ' GetPath returns text joined by ">". The first part is used for the path
                        ' and containment test, and the second part becomes the "Location" column.
                        arrSplit = strPath.Split(">")

                        ' A search rooted at "Melranex" accepts every item. Otherwise InStr
                        ' returns the match position, and any non-zero position converts to True,
                        ' meaning the path contains the current search folder.
                        If strSearchPath(0).ToString = "Melranex" Then
                            shareInParent = True
                        Else
                            shareInParent = InStr(arrSplit(0).ToString, strSearchPath(1).ToString)
                        End If

                        If shareInParent <> False Then
                            row = dtSearchTab.NewRow()
                            row.Item("Name") = dsSearch.Tables(0).Rows(intCounter).Item("FileName")
                            ' The size is converted to whole kilobytes with CInt rounding. A
                            ' 300-byte file gives 0, which the "####" format turns into an empty
                            ' string, so the text is " KB". 2048 bytes gives "2 KB".
                            Dim strFileSize As String = Format(CInt(Val(dsSearch.Tables(0).Rows(intCounter).Item(4)) / 1024), "####").ToString & " KB"
                            ' This is a string comparison, so " KB" sorts before "1 KB" because of
                            ' the leading space, and the display falls back to "1 KB".
                            If (strFileSize < "1 KB") Then
                                row.Item("Display Size") = "1 KB"
                            Else

                                row.Item("Display Size") = strFileSize
                            End If

                            row.Item("Created Date") = dsSearch.Tables(0).Rows(intCounter).Item("FILECREATEDATE")
                            row.Item("Check Out") = ""
                            row.Item("Description") = dsSearch.Tables(0).Rows(intCounter).Item("FileDesc")
                            ' Keeps the folder part of the first path segment up to its last
                            ' backslash and appends the full version FILEID.
                            row.Item("Path") = arrSplit(0).Substring(0, arrSplit(0).LastIndexOf("\") + 1) & dsSearch.Tables(0).Rows(intCounter).Item(0).ToString
                            row.Item("Location") = arrSplit(1)
                            row.Item("Version") = ""
                            row.Item("Icon") = ""
                            Dim strType As String
                            ' IDs starting with "FD" are treated as folders: they get icon 0 here
                            ' and Tag "b" below. Other items get an icon looked up from the text
                            ' after the last dot, or from the whole name when it has no dot.
                            If dsSearch.Tables(0).Rows(intCounter).Item("FileID").Substring(0, 2) = "FD" Then
                                row.Item("Icon") = 0
                            Else
                                strTemp = CType(dsSearch.Tables(0).Rows(intCounter).Item("FileName"), String)
                                If InStr(strTemp, ".") Then
                                    strType = strTemp.Substring(strTemp.LastIndexOf("."))
                                Else
                                    strType = strTemp.ToString()
                                End If
                                row.Item("Icon") = GetIconIDX(strType, intIndex, False)
                            End If
                            row.Item("Type") = ""
                            ' "Size" is set only when the stored size is non-empty, so rows
                            ' without a size keep the column's default.
                            If dsSearch.Tables(0).Rows(intCounter).Item(4).ToString <> "" Then
                                Dim inisize As Integer = dsSearch.Tables(0).Rows(intCounter).Item(4)
                                row.Item("Size") = inisize
                            End If
                            If dsSearch.Tables(0).Rows(intCounter).Item(0).ToString.Substring(0, 2) = "FD" Then
                                row.Item("Tag") = "b"
                            Else
                                row.Item("Tag") = "C"
                            End If

                            row.Item("ID") = dsSearch.Tables(0).Rows(intCounter).Item(0)

                            row.Item("thumbnail") = dsSearch.Tables(0).Rows(intCounter).Item("thumbnail")
                            ' When no thumbnail is stored, the large icon for the file's extension
                            ' is shown instead.
                            If (IsDBNull(dsSearch.Tables(0).Rows(intCounter).Item("Thumbnail"))) Then
                                Dim strItemExt As String = Path.GetExtension(row.Item("Name"))

                                Dim SmallImage As Image = MainModule.getLargeIcon(strItemExt)
                                row.Item("thumbnail") = SmallImage


                            End If
                            If Not IsDBNull(dsSearch.Tables(0).Rows(intCounter).Item("Notes")) Then
                                row.Item("Notes") = dsSearch.Tables(0).Rows(intCounter).Item("Notes")
                            Else
                                row.Item("Notes") = ""
                            End If
                            ' With cbkflag unchecked, the flag is looked up per row with a
                            ' separate query. With it checked, the flag image and name are read
                            ' from columns of the search result itself.
                            If Not cbkflag.Checked = True Then
                                Dim flagImgid As Int32 = -1
                                Dim dtnew = objDB.cmdDataTable("select FLAGMASTER.FLAGIMAGEID,FLAGMASTER.FLGNAME from flagmaster ,flagassign  where flagmaster.flagid = flagassign.flagid and flagassign.FILEID = '" & dsSearch.Tables(0).Rows(intCounter).Item("FileId") & "'")
                                ' Only the first flag assignment returned is used, and -1 means
                                ' the item has no flag.
                                If dtnew IsNot Nothing AndAlso dtnew.Rows.Count > 0 AndAlso Not IsDBNull(dtnew.Rows(0).Item("FLAGIMAGEID")) Then
                                    flagImgid = CInt(dtnew.Rows(0).Item("FLAGIMAGEID"))
                                End If
                                If flagImgid <> -1 Then
                                    row.Item("FLAGICON") = flagImgid
                                Else
                                    row.Item("FLAGICON") = -1
                                End If
                                dtnew.Dispose()
                            Else
                                row.Item("FLAGICON") = CType(dsSearch.Tables(0).Rows(intCounter).Item("FLAGIMAGEID"), Integer)
                                row.Item("FLAGNAME") = dsSearch.Tables(0).Rows(intCounter).Item("FLGNAME")
                            End If
                            dtSearchTab.Rows.Add(row)
                            ' Pending window messages are processed between rows so the form stays
                            ' responsive while results arrive.
                            Application.DoEvents()
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error = True) Then
                MsgBox(ex.ToString)
            Else
                ' When detailed errors are hidden, a generic message is shown instead. Rows added
                ' before the failure remain in dtSearchTab.
                MsgBox("The search could not be completed. The results shown may be incomplete.")
            End If
        End Try

    End Sub

End Class
End Namespace
