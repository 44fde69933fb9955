' Finds the files and folders that match the chosen profile, property and property value, and adds
' one display row per match to dtSearchTab. A value of "-99" in any of the three lookups means
' nothing is selected; the combination of those three lookups picks a SQL fragment. That fragment
' is run against both FOLDERPROPERTIES and FILEPROPERTIES, and the two ID lists are merged. Each
' ID can then be filtered again by the text clause in strSearchText, by the search path and by
' list rights before its row is built. MainModule.blnSearchThread is checked at the start and
' inside the text-filter loop so that a running search can stop early.
Imports System.IO
Imports IWshRuntimeLibrary
Imports Microsoft.Office.Interop
Imports DevExpress.XtraBars
Imports System.Security.Cryptography
Imports GalbeRio
Imports dvGeneral = GalbeRio.ModGeneral
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid.Views.Card
Imports System.Drawing.Imaging

Namespace ZenvaVan
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Custom Methods"

    ''' <summary>
    ''' Builds strConcat, which is either a WHERE predicate or a join clause. Any exception is
    ''' caught at the end, shown, and logged.
    ''' </summary>
    Private Sub AdvanceSearchModified()
        Dim strMsg As String
        Try

            Dim strConcat, strcriteria As String
            Dim intflg As Integer
            intflg = 1
            Dim strdatatype = ""
            ' Returns before any query runs when the search-thread flag is already set.
            If MainModule.blnSearchThread = True Then Exit Sub
            ' The data type decides how the value is compared. With only a value chosen, it comes
            ' from finddatatype. With a property also chosen, it comes from that property's
            ' DATATYPE column. Otherwise it stays "", and no value branch below matches it.
            If lkpPropval.EditValue <> "-99" And lkupProperty.EditValue = "-99" Then
                strdatatype = finddatatype(lkpPropval.EditValue)
            ElseIf lkpPropval.EditValue <> "-99" AndAlso lkupProperty.EditValue <> "-99" Then
                Dim dRow As DataRowView = lkupProperty.Properties.GetDataSourceRowByKeyValue(lkupProperty.EditValue)
                strdatatype = dRow("DATATYPE")
            End If

            ' Index 0 maps to "=", 1 to "<" and 2 to ">". For example, picking index 1 with a
            ' Numeric value of 5 yields "PROPERTYVALUE <5".
            If cmbCriteria.SelectedIndex = 0 Then
                strcriteria = "="
            ElseIf cmbCriteria.SelectedIndex = 1 Then
                strcriteria = "<"
            ElseIf cmbCriteria.SelectedIndex = 2 Then
                strcriteria = ">"
            End If
            ''Profile selected , Property selection as blank,propertyvaue blank
            If lkupProfile.EditValue <> "-99" AndAlso lkpPropval.EditValue = "-99" AndAlso lkupProperty.EditValue = "-99" Then
                ' Profile only: matches every row of that profile, whatever its property or value.
                strConcat = "(PROFILEID = '" & lkupProfile.EditValue & "')"

            End If
            ''Profile selection is blank, Property selection is not blank, propertyvalue not blank
            If lkupProfile.EditValue = "-99" AndAlso lkpPropval.EditValue = "-99" AndAlso lkupProperty.EditValue <> "-99" Then
                ' Property only: this is a join clause, not a predicate, so it later goes after
                ' the "fp" alias instead of after "where".
                strConcat = "inner join PROFILEPROPERTIES pp on  fp.profileid=pp.profileid where  pp.propertyid= '" & lkupProperty.EditValue & "'"

            End If
            ''Profile selection is blank, property selection is blank , propertyvalue  not blank 
            If lkupProfile.EditValue = "-99" AndAlso lkpPropval.EditValue <> "-99" AndAlso lkupProperty.EditValue = "-99" Then
                ' Text and Date values are quoted, and Numeric values are not. Single quotes are
                ' doubled, so O'Brien becomes 'O''Brien'. If the data type matches none of the
                ' three names, strConcat is left unset for this case.
                If strdatatype = "Text" Then
                    strConcat = "(PROPERTYVALUE " & strcriteria & "'" & Replace(lkpPropval.EditValue.ToString, "'", "''") & "')"
                ElseIf strdatatype = "Numeric" Then
                    strConcat = "(PROPERTYVALUE " & strcriteria & Replace(lkpPropval.EditValue.ToString, "'", "''") & ")"
                ElseIf strdatatype = "Date" Then
                    strConcat = "(cast(PROPERTYVALUE as DATETIME) " & strcriteria & "'" & Replace(lkpPropval.EditValue.ToString, "'", "''") & "')"
                End If
            End If
            ''Profile selected, property selected,property value blank
            If lkupProfile.EditValue <> "-99" AndAlso lkpPropval.EditValue = "-99" AndAlso lkupProperty.EditValue <> "-99" Then
                ' Profile and property: also keeps rows of that profile that have no property at
                ' all, through the OR on PROPERTYID IS NULL.
                strConcat = "(PROPERTYID='" & lkupProperty.EditValue & "' AND PROFILEID='" & lkupProfile.EditValue & "')  or (PROFILEID='" & lkupProfile.EditValue & "' and PROPERTYID IS NULL)"
            End If

            ''Profile selected, property blank, property value selected

            If lkupProfile.EditValue <> "-99" AndAlso lkpPropval.EditValue <> "-99" AndAlso lkupProperty.EditValue = "-99" Then
                ' A blank or whitespace-only value means "value is empty", so the filter becomes
                ' PROPERTYVALUE IS NULL instead of a comparison.
                If lkpPropval.EditValue.ToString.Trim <> "" Then
                    If strdatatype = "Text" Then
                        strConcat = "(PROFILEID='" & lkupProfile.EditValue & "' AND PROPERTYVALUE " & strcriteria & "'" & Replace(lkpPropval.EditValue.ToString, "'", "''") & "')"
                    ElseIf strdatatype = "Numeric" Then
                        strConcat = "(PROFILEID='" & lkupProfile.EditValue & "' AND cast (PROPERTYVALUE as NUMERIC)" & strcriteria & Replace(lkpPropval.EditValue.ToString, "'", "''") & ")"
                    ElseIf strdatatype = "Date" Then
                        strConcat = "(PROFILEID='" & lkupProfile.EditValue & "' AND cast (PROPERTYVALUE as Datetime)" & strcriteria & "'" & Replace(lkpPropval.EditValue.ToString, "'", "''") & "')"
                    End If
                Else
                    strConcat = " (PROFILEID='" & lkupProfile.EditValue & "' AND PROPERTYVALUE IS NULL) "
                End If
            End If


            ''Profile blank, property selected, prohertyvalue selected

            If lkupProfile.EditValue = "-99" AndAlso lkpPropval.EditValue <> "-99" AndAlso lkupProperty.EditValue <> "-99" Then
                ' Same rule as the profile-and-value case, except the empty-value form is a join
                ' on PROFILEPROPERTIES restricted to that property.
                If lkpPropval.EditValue.ToString.Trim <> "" Then
                    If strdatatype = "Text" Then
                        strConcat = "(PROPERTYID='" & lkupProperty.EditValue & "' AND PROPERTYVALUE" & strcriteria & "'" & Replace(lkpPropval.EditValue.ToString, "'", "''") & "')"
                    ElseIf strdatatype = "Numeric" Then
                        strConcat = "(PROPERTYID='" & lkupProperty.EditValue & "' AND cast (PROPERTYVALUE as NUMERIC)" & strcriteria & Replace(lkpPropval.EditValue.ToString, "'", "''") & ")"
                    ElseIf strdatatype = "Date" Then
                        strConcat = "(PROPERTYID='" & lkupProperty.EditValue & "' AND cast (PROPERTYVALUE as DATETIME)" & strcriteria & "'" & Replace(lkpPropval.EditValue.ToString, "'", "''") & "')"
                    End If
                Else
                    strConcat = "inner join PROFILEPROPERTIES pp on  fp.profileid=pp.profileiD where  pp.propertyid= '" & lkupProperty.EditValue & "' AND fp.propertyvalue is null"
                End If
            End If

            ' All three are chosen: the property, the profile and the typed comparison must all
            ' match on the same row.
            If lkupProfile.EditValue <> "-99" AndAlso lkpPropval.EditValue <> "-99" AndAlso lkupProperty.EditValue <> "-99" Then

                If strdatatype = "Text" Then
                    strConcat = "(PROPERTYID='" & lkupProperty.EditValue & "' AND PROFILEID='" & lkupProfile.EditValue & "' AND PROPERTYVALUE" & strcriteria & "'" & Replace(lkpPropval.EditValue.ToString, "'", "''") & "')"
                ElseIf strdatatype = "Numeric" Then
                    strConcat = "(PROPERTYID='" & lkupProperty.EditValue & "' AND PROFILEID='" & lkupProfile.EditValue & "' AND cast (PROPERTYVALUE as NUMERIC)" & strcriteria & Replace(lkpPropval.EditValue.ToString, "'", "''") & ")"
                ElseIf strdatatype = "Date" Then
                    strConcat = "(PROPERTYID='" & lkupProperty.EditValue & "' AND PROFILEID='" & lkupProfile.EditValue & "' AND cast (PROPERTYVALUE as DATETIME) " & strcriteria & "'" & Replace(lkpPropval.EditValue.ToString, "'", "''") & "')"
                End If
            End If


            Dim dsContainer As New DataSet
            Dim dsFolder As New DataSet
            ' With no fragment, every distinct ID is fetched. The block guarded by strConcat IsNot
            ' Nothing is then skipped, so no rows are added.
            If strConcat Is Nothing Then
                dsContainer = objDB.cmdDataset("Select distinct(FolderID) as ID from FOLDERPROPERTIES")
                dsFolder = objDB.cmdDataset(" Select distinct(FileID) as ID from FILEPROPERTIES")

            Else
                ' The "PROFILEPROPERTIES" text marks the join-clause cases. It is appended after
                ' the table alias fp, which the join clause refers to.
                If (strConcat.ToUpper.Contains("PROFILEPROPERTIES")) Then
                    dsContainer = objDB.cmdDataset("select distinct(fp.FolderID) as ID from folderproperties fp " & strConcat)
                    dsFolder = objDB.cmdDataset("select distinct(fp.fileid) as ID from fileproperties fp " & strConcat)
                Else
                    dsContainer = objDB.cmdDataset("Select distinct (FolderID) as ID from folderproperties where" & strConcat)
                    dsFolder = objDB.cmdDataset("Select distinct (FileId) as ID from fileproperties where" & strConcat)


                End If


            End If
            ' Folder and file IDs end up in one table, so the loop below treats them the same way.
            dsContainer.Tables(0).Merge(dsFolder.Tables(0))
            If strConcat IsNot Nothing Then
                Dim ds As New DataSet
                ' The ID list is filtered against the text search clause. A cancelled search exits
                ' here, partway through the list.
                For i = 0 To dsContainer.Tables(0).Rows.Count - 1
                    If MainModule.blnSearchThread = True Then Exit Sub
                    Dim dc As New DataSet
                    ' When strSearchText is blank, every merged ID is kept without a per-ID query.
                    If strSearchText.Trim <> "" Then
                        If Not cbkflag.Checked Then

                            ' With an empty search box and neither the date nor the size box
                            ' checked, Continue For skips the query, so the ID stays in the list
                            ' rather than being dropped.
                            If txtSearchText.Text = "" Then
                                If cbkDate.Checked = True Then

                                ElseIf cbkSize.Checked = True Then

                                Else
                                    Continue For
                                End If

                            End If
                            ' Plain text search: checks this one ID against strSearchText and
                            ' ignores rows whose FILEDELETEFLAG is 'Y'.
                            objDB.cmdDataset("Select FileID as ID from container where " + strSearchText + " and (FileID='" & dsContainer.Tables(0).Rows(i).Item("ID") & "' and FILEDELETEFLAG <> 'Y') Order by Filename", dc, "Container")
                        Else
                            ' Flag search: the same check, but only files with a flag assignment
                            ' can match, through the FLAGMASTER/FLAGASSIGN join.
                            objDB.cmdDataset("SELECT CONTAINER.fileid as ID FROM CONTAINER INNER JOIN (FLAGMASTER INNER JOIN FLAGASSIGN ON FLAGMASTER.FLAGID = FLAGASSIGN.FLAGID) ON CONTAINER.FILEID = FLAGASSIGN.FILEID  WHERE " + strSearchText + "  and (CONTAINER.FileID='" & dsContainer.Tables(0).Rows(i).Item("ID") & "' and FILEDELETEFLAG <> 'Y') Order by Filename", dc, "Container")
                        End If
                        ' A row whose file does not match the text is left out of the result below.
                        If dc.Tables(0).Rows.Count = 0 Then dsContainer.Tables(0).Rows(i).Item("ID") = DBNull.Value

                    End If

                Next

                ' The query is deferred. It is enumerated only by the For Each below, and it drops
                ' the IDs blanked to DBNull above.
                Dim result As Object = From row In dsContainer.Tables(0) Where row.Item("ID") IsNot DBNull.Value Select ID = row.Item("ID")

                For Each rowObject As Object In result

                    Dim rowNew As DataRow = ds.Tables(0).NewRow()

                    rowNew.Item("ID") = rowObject

                    ds.Tables(0).Rows.Add(rowNew)

                Next


                ' Each kept row passes two gates before it is shown: the search-path test, then a
                ' LIST right check on its FOLDERID.
                For k = 0 To ds.Tables(0).Rows.Count - 1

                    ' GetPath returns a string split on ">". Part 0 becomes the Path column and
                    ' part 1 the Location column.
                    Dim spath As String = MainModule.GetPath(ds.Tables(0).Rows(k).Item("Fileid"), "N")
                    Dim path() As String = spath.Split(">")


                    ' The path filter is bypassed when strSearchPath(0) equals "Melranex".
                    ' Otherwise path(0) must contain strSearchPath(1).
                    If strSearchPath(0).ToString = "Melranex" OrElse InStr(path(0).ToString, strSearchPath(1).ToString) <> 0 Then

                        If MainModule.FileFolderRight("", "", MainModule.RIGHT.LIST, ds.Tables(0).Rows(k).Item("FOLDERID"), Nothing) = True Then
                            Dim dr As DataRow
                            dr = dtSearchTab.NewRow
                            dr.Item("Name") = ds.Tables(0).Rows(k).Item("FileName")
                            Dim s As Integer
                            ' The size is rounded to whole KB by the Integer assignment. For
                            ' example, 1536 bytes gives 1.5, which rounds to 2 KB.
                            s = Val(ds.Tables(0).Rows(k).Item("FileSize")) / 1024
                            Dim sSize As String
                            sSize = s.ToString + " KB"
                            ' Sizes that round to zero, such as 500 bytes (0.49), are shown as "1
                            ' KB" so no file shows as empty.
                            If sSize = "0 KB" Then
                                dr.Item("Display Size") = "1 KB"
                            Else
                                dr.Item("Display Size") = sSize
                            End If

                            dr.Item("Created Date") = ds.Tables(0).Rows(k).Item("FileCreatedDate")
                            dr.Item("Modified Date") = ds.Tables(0).Rows(k).Item("FileModifiedDate")
                            dr.Item("Accessed Date") = ds.Tables(0).Rows(k).Item("FileAccessedDate")
                            dr.Item("Check Out") = ds.Tables(0).Rows(k).Item("CheckoutBy")

                            ' The checkout user ID is turned into a user name with one usermaster
                            ' query per row. The field is "" when the file is not checked out.
                            If Not IsDBNull(ds.Tables(0).Rows(k).Item("checkoutby")) Then
                                dr.Item("Out By") = objDB.cmdExecuteScalar("select username from usermaster where userid ='" & ds.Tables(0).Rows(k).Item("checkoutby") & "'", False)
                            Else
                                dr.Item("Out By") = ""
                            End If
                            dr.Item("Description") = ds.Tables(0).Rows(k).Item("FileDesc")
                            dr.Item("Path") = path(0)
                            dr.Item("Location") = path(1)
                            dr.Item("Version") = ""
                            dr.Item("Icon") = ""

                            ' IDs that start with "FD" get icon index 0. Every other ID gets an
                            ' icon chosen by its extension and checkout state.
                            If ds.Tables(0).Rows(k).Item("FileID").Substring(0, 2) = "FD" Then
                                dr.Item("Icon") = 0
                            Else
                                Dim strFileName As String
                                strFileName = ds.Tables(0).Rows(k).Item("FileName")
                                Dim ext As String
                                ' The extension starts at the last dot, so "report.final.pdf"
                                ' gives ".pdf". A name with no dot is passed whole, so "README"
                                ' stays "README".
                                If InStr(strFileName, ".") <> 0 Then
                                    ext = strFileName.Substring(strFileName.LastIndexOf("."))
                                Else
                                    ext = strFileName.ToString
                                End If
                                Dim fileDes As Integer

                                ' fileDes is 1 when the current user (strUserId) has it checked
                                ' out and 2 when someone else does. It is 0 when CheckoutBy or
                                ' OWNERID is empty.
                                If ds.Tables(0).Rows(k).Item("CheckoutBy").ToString <> "" And ds.Tables(0).Rows(k).Item("OWNERID") <> "" Then
                                    If strUserId = ds.Tables(0).Rows(k).Item("CheckoutBy") Then
                                        fileDes = 1
                                    Else
                                        fileDes = 2
                                    End If
                                Else

                                    fileDes = 0
                                End If

                                dr.Item("Icon") = GetIconIDX(ext, fileDes, False)
                            End If
                            dr.Item("Type") = ""

                            ' The raw byte size is set only when FileSize is non-empty, so the
                            ' numeric Size column can stay unset for files without a size.
                            If ds.Tables(0).Rows(k).Item("FileSize").ToString <> "" Then
                                dr.Item("Size") = CInt(ds.Tables(0).Rows(k).Item("FileSize"))
                            End If



                            ' Tag uses the same "FD" prefix test as the icon: "b" for those IDs
                            ' and "C" for all others.
                            If ds.Tables(0).Rows(k).Item("FileId").ToString.Substring(0, 2) = "FD" Then
                                dr("Tag") = "b"
                            Else
                                dr("Tag") = "C"

                            End If

                            dr.Item("ID") = ds.Tables(0).Rows(k).Item("FileId")
                            dr.Item("thumbnail") = ds.Tables(0).Rows(k).Item("thumbnail")

                            If Not IsDBNull(ds.Tables(0).Rows(k).Item("Notes")) Then
                                dr.Item("Notes") = ds.Tables(0).Rows(k).Item("Notes")
                            Else
                                dr.Item("Notes") = ""
                            End If




                            ' When no stored thumbnail exists, the large shell icon for the name's
                            ' extension is used instead.
                            If dr.Item("thumbnail") Is DBNull.Value Then

                                Dim extension As String = System.IO.Path.GetExtension(dr.Item("Name"))
                                Dim b As Image = getLargeIcon(extension)
                                dr.Item("thumbnail") = b

                            End If

                            ' Without the flag filter, the flag icon comes from the file's first
                            ' flag assignment. It is -1 when the file has none or the image ID is
                            ' null.
                            If cbkflag.Checked = False Then
                                Dim index As Integer = -1
                                Dim dt As DataTable = objDB.cmdDataTable("select FLAGMASTER.FLAGIMAGEID,FLAGMASTER.FLGNAME from flagmaster ,flagassign  where flagmaster.flagid = flagassign.flagid and flagassign.FILEID = '" & ds.Tables(0).Rows(k).Item("FileId") & "'")
                                If dt.Rows.Count > 0 AndAlso dt.Rows(0).Item("FLAGIMAGEID") IsNot DBNull.Value Then index = dt.Rows(0).Item("FLAGIMAGEID")
                                dr.Item("FLAGICON") = index
                                dt.Dispose()

                            Else
                                ' With the flag filter on, the flag image and name are read
                                ' straight from the row.
                                dr.Item("FLAGICON") = CInt(ds.Tables(0).Rows(k).Item("FLAGIMAGEID"))
                                dr.Item("FLAGNAME") = ds.Tables(0).Rows(k).Item("FLGNAME")
                            End If

                            dtSearchTab.Rows.Add(dr)
                            ' Lets pending UI messages run between rows while results are added
                            ' one at a time.
                            Application.DoEvents()
                        End If


                    End If
                Next k
                ' Empties both datasets once all matches are copied into dtSearchTab.
                ds.Clear()
                dsContainer.Clear()
            End If

        Catch ex As Exception
            ' The short message is always shown and the full exception is logged. The full text is
            ' also shown when show_error is set.
            strMsg = ex.Message
            MessageBox.Show(strMsg)
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try

    End Sub

#End Region


End Class
End Namespace
