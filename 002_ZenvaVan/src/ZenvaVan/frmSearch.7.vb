Imports System.IO
Imports System.Data.SqlClient
Imports GalbeRio
Imports DevExpress.XtraEditors
Imports System.Data.OleDb

Namespace ZenvaVan
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm
#Region " Handlers Procedure"
    ''' <summary>
    ''' user to check whether the selected serach condition is searching as database file or folder
    ''' </summary>
    ''' <param name="strCond"> string that we need to check  </param>
    ''' <remarks></remarks>
    Public Sub CheckConditionAndSetQueryFromDB(ByVal strCond As String)
        ' Builds the filter fragments for the file and folder queries from the form's controls and
        ' stores them in the shared fields strSearchText, strSearchFolderQuery and
        ' strSearchTextForVN. Nothing is returned, so callers read those fields after this runs.
        ' Any exception is caught at the end, which can leave the fields only partly built.
        Try
            ' All three outputs are cleared first so conditions from an earlier search never carry
            ' into this one. Each later block either starts from an empty string or appends to
            ' what the blocks above it produced.
            strSearchTextForVN = ""
            strSearchText = ""
            strSearchFolderQuery = ""
            ' Doubling single quotes keeps the search text inside the quoted SQL literals built
            ' below, e.g. O'Neil becomes O''Neil. The Nothing check avoids calling Replace on no
            ' value. A Nothing condition then compares equal to "" in VB, so every text-field
            ' block below is skipped.
            If Not strCond Is Nothing Then
                strCond = Replace(strCond, "'", "''")
            End If
            ' rdoOption picks how the text is split. Index 0 turns each " Or " into a new LIKE on
            ' the same column joined by OR, 1 does the same for " And ", and 2 keeps the whole
            ' text as one pattern. String.Replace is case-sensitive, so only " Or " and " And "
            ' written with that capitalisation split the text. No % is added, so without typed
            ' wildcards a pattern matches the whole value. Example for index 0 with "abc Or def":
            ' (upper(FileName) LIKE 'ABC' OR UPPER(FILENAME) LIKE 'DEF').
            If cbkFileName.Checked = True And strCond <> "" Then
                Select Case rdoOption.SelectedIndex
                    Case 0
                        ' ToUpper runs after the Replace, so both the search words and the
                        ' inserted column text become upper case. SQL keywords and column names
                        ' ignore case, and uppercasing the words to match upper() on the column
                        ' gives a case-insensitive match.
                        strSearchText = "(upper(FileName) LIKE '" & Trim(strCond.Replace(" Or ", "' Or upper(FileName) LIKE '")).ToUpper & "')"
                        strSearchFolderQuery = "(upper(FolderName) like '" & Trim(strCond.Replace(" Or ", "' Or upper(FolderName) LIKE '")).ToUpper & "')"
                    Case 1
                        strSearchText = "(upper(FileName) LIKE '" & Trim(strCond.Replace(" And ", "' And upper(FileName) LIKE '")).ToUpper & "')"
                        strSearchFolderQuery = "(upper(FolderName) LIKE '" & Trim(strCond.Replace(" And ", "' And upper(FolderName) LIKE '")).ToUpper & "')"
                    Case 2
                        strSearchText = "(upper(FileName) LIKE '" & Trim(strCond.ToString.ToUpper) & "')"
                        strSearchFolderQuery = "( upper(FolderName) LIKE '" & Trim(strCond.ToString.ToUpper) & "')"
                End Select
            End If
            ' When a file-name condition exists, the description condition is ORed onto it, so a
            ' row matches if either column matches. Otherwise the description condition becomes
            ' the first condition. Folders are searched on FolderDesc in the same way.
            If cbkDescription.Checked = True And strCond <> "" Then
                If Not strSearchText = "" Then
                    Select Case rdoOption.SelectedIndex
                        Case 0
                            strSearchText = strSearchText.Trim & " OR (upper(FileDesc) LIKE '" & Trim(strCond.Replace(" Or ", "' Or upper(FileDesc) LIKE '")).ToUpper & "')"
                            strSearchFolderQuery = strSearchFolderQuery.Trim & " OR (upper(FolderDesc) LIKE '" & Trim(strCond.Replace(" Or ", "' Or upper(FolderDesc) LIKE '")).ToUpper & "')"
                        Case 1
                            strSearchText = strSearchText.Trim & " OR (upper(FileDesc) LIKE '" & Trim(strCond.Replace(" And ", "' And upper(FileDesc) LIKE'")).ToUpper & "')"
                            strSearchFolderQuery = strSearchFolderQuery.Trim & " OR (upper(FolderDesc) LIKE '" & Trim(strCond.Replace(" And ", "' And upper(FolderDesc) LIKE '")).ToUpper & "')"
                        Case 2
                            strSearchText = strSearchText.Trim & " OR (upper(FileDesc) LIKE '" & Trim(strCond.ToString.ToUpper) & "')"
                            strSearchFolderQuery = strSearchFolderQuery.Trim & " OR (upper(FolderDesc) LIKE '" & Trim(strCond.ToString.ToUpper) & "')"
                    End Select
                Else
                    Select Case rdoOption.SelectedIndex
                        Case 0
                            strSearchText = "(upper(FileDesc) LIKE '" & Trim(strCond.Replace(" Or ", "' Or upper(FileDesc) LIKE '")).ToUpper & "')"
                            strSearchFolderQuery = "(upper(FolderDesc) LIKE '" & Trim(strCond.Replace(" Or ", "' Or upper(FolderDesc) LIKE '")).ToUpper & "')"
                        Case 1
                            strSearchText = "(upper(FileDesc) LIKE '" & Trim(strCond.Replace(" And ", "' And upper(FileDesc) LIKE'")).ToUpper & "')"
                            strSearchFolderQuery = "(upper(FolderDesc) LIKE '" & Trim(strCond.Replace(" And ", "' And upper(FolderDesc) LIKE '")).ToUpper & "')"
                        Case 2
                            strSearchText = "(upper(FileDesc) LIKE '" & Trim(strCond.ToString.ToUpper) & "')"
                            strSearchFolderQuery = "(upper(FolderDesc) LIKE '" & Trim(strCond.ToString.ToUpper) & "')"
                    End Select
                End If
            End If
            ' Annotation (Notes) conditions are added only to the file query. The folder query
            ' keeps whatever the name and description blocks gave it.
            If ChkAnnotation.Checked = True And strCond <> "" Then
                If strSearchText = "" Then
                    Select Case rdoOption.SelectedIndex
                        Case 0
                            strSearchText = "(upper(Notes) LIKE '" & Trim(strCond.Replace(" Or ", "' Or upper(Notes) LIKE'")).ToUpper & "')"
                        Case 1
                            strSearchText = "(upper(Notes) LIKE '" & Trim(strCond.Replace(" And ", "' And upper(Notes) LIKE'")).ToUpper & "')"
                        Case 2
                            strSearchText = "(upper(Notes) LIKE '" & strCond.ToString().Trim().ToUpper() & "')"
                    End Select
                Else
                    Select Case rdoOption.SelectedIndex
                        Case 0
                            strSearchText &= " OR (upper(Notes) LIKE '" & Trim(strCond.Replace(" Or ", "' Or upper(Notes) LIKE '")).ToUpper & "')"
                        Case 1
                            strSearchText &= " OR (Upper(Notes) LIKE '" & Trim(strCond.Replace(" And ", "' And upper(Notes) LIKE '")).ToUpper & "')"
                        Case 2
                            strSearchText &= " OR (Upper(Notes) LIKE '" & Trim(strCond.ToString).ToUpper & "')"
                    End Select
                End If
            End If
            ' VersionNote uses the same splitting rules and is ORed onto any text conditions
            ' already built. Like Notes, it affects only the file query.
            If cbkversionnote.Checked = True And strCond <> "" Then
                If strSearchText = "" Then
                    Select Case rdoOption.SelectedIndex
                        Case 0
                            strSearchText = "(upper(VersionNote) LIKE '" & Trim(strCond.Replace(" Or ", "' Or upper(VersionNote) LIKE '")).ToUpper & "')"
                        Case 1
                            strSearchText = "(Upper(VersionNote) LIKE '" & Trim(strCond.Replace(" And ", "' And upper(VersionNote) LIKE '")).ToUpper & "')"
                        Case 2
                            strSearchText = "(Upper(VersionNote) LIKE '" & Trim(strCond.ToString).ToUpper & "')"
                    End Select
                Else
                    Select Case rdoOption.SelectedIndex
                        Case 0
                            strSearchText &= " OR (Upper(VersionNote) LIKE '" & Trim(strCond.Replace(" Or ", "' Or upper(VersionNote) LIKE '")).ToUpper & "')"
                        Case 1
                            strSearchText &= " OR (Upper(VersionNote) LIKE '" & Trim(strCond.Replace(" And ", "' And upper(VersionNote) LIKE '")).ToUpper & "')"
                        Case 2
                            strSearchText &= " OR (upper(VersionNote) LIKE '" & Trim(strCond.ToString).ToUpper & "')"
                    End Select
                End If
            End If
            ' One pair of parentheses around the ORed text conditions makes the AND conditions
            ' appended below apply to the whole group. Without them, (A) OR (B) AND (X) would bind
            ' as (A) OR ((B) AND (X)). With them, ((A) OR (B)) AND (X) restricts both.
            If Not strSearchText = "" Then
                strSearchText = "(" & strSearchText & ")"
            End If
            If Not strSearchFolderQuery = "" Then
                strSearchFolderQuery = "(" & strSearchFolderQuery & ")"
            End If
            ''Owner search
            If Not strOwnerID.ToString = "" Then
                ' The owner filter is an exact-match condition ANDed onto each query, or used
                ' alone when that query has no condition yet.
                If strSearchText = "" Then
                    strSearchText = "(OWNERID ='" & strOwnerID.ToString.Trim & "')"
                Else
                    strSearchText &= " AND (OWNERID ='" & strOwnerID.ToString.Trim & "')"
                End If
                If strSearchFolderQuery = "" Then
                    strSearchFolderQuery = "(OWNERID ='" & strOwnerID.ToString.Trim & "')"
                Else
                    strSearchFolderQuery &= " AND (OWNERID ='" & strOwnerID.ToString.Trim & "')"
                End If
            End If

            ''Checkout by Search
            If Not strCheckoutby.ToString = "" Then
                ' The check-out filter follows the owner pattern, so choosing both an owner and a
                ' check-out user requires both to match.
                If strSearchText = "" Then
                    strSearchText = "(CHECKOUTBY ='" & strCheckoutby.ToString.Trim & "')"
                Else
                    strSearchText &= " AND (CHECKOUTBY ='" & strCheckoutby.ToString.Trim & "')"
                End If
                If strSearchFolderQuery = "" Then
                    strSearchFolderQuery = "(CHECKOUTBY ='" & strCheckoutby.ToString.Trim & "')"
                Else
                    strSearchFolderQuery &= " AND (CHECKOUTBY ='" & strCheckoutby.ToString.Trim & "')"
                End If
            End If


            ' strDateCond supplies the column being compared. rdoDate and rdoDays are tested
            ' independently, so both ranges are ANDed when both sit at index 0. Dates are written
            ' as MM-dd-yyyy text with 00:00:00 on the start and 23:59:59 on the end, so the whole
            ' of both end days is included.
            If cbkDate.Checked = True Then
                'Date Checks
                If rdoDate.SelectedIndex = 0 Then
                    ' When no earlier condition exists, the range becomes the whole condition for
                    ' both queries. This replaces any folder condition built by the name and
                    ' description blocks.
                    If strSearchText = "" Then
                        strSearchText = "(" & strDateCond.ToString & " Between '" & Format(CDate(dtpFrom.EditValue), "MM-dd-yyyy 00:00:00") & "' AND '" & Format(CDate(dtpThrough.EditValue), "MM-dd-yyyy 23:59:59") & "')"
                        strSearchFolderQuery = "(" & strDateCond.ToString & " Between '" & Format(CDate(dtpFrom.EditValue), "MM-dd-yyyy 00:00:00") & "' AND '" & Format(CDate(dtpThrough.EditValue), "MM-dd-yyyy 23:59:59") & "')"
                    Else
                        strSearchText = strSearchText.ToString() & " AND (" & strDateCond.ToString & " Between '" & Format(CDate(dtpFrom.EditValue), "MM-dd-yyyy 00:00:00") & "' AND '" & Format(CDate(dtpThrough.EditValue), "MM-dd-yyyy 23:59:59") & "')"
                        If strSearchFolderQuery = "" Then
                            strSearchFolderQuery = "(" & strDateCond.ToString & " Between '" & Format(CDate(dtpFrom.EditValue), "MM-dd-yyyy 00:00:00") & "' AND '" & Format(CDate(dtpThrough.EditValue), "MM-dd-yyyy 23:59:59") & "')"
                        Else
                            ' The existing folder condition and the date range are wrapped
                            ' together in an outer pair of parentheses here, while the file query
                            ' just appends AND.
                            strSearchFolderQuery = "(" & strSearchFolderQuery.ToString & " AND (" & strDateCond.ToString & " Between '" & Format(CDate(dtpFrom.EditValue), "MM-dd-yyyy 00:00:00") & "' AND '" & Format(CDate(dtpThrough.EditValue), "MM-dd-yyyy 23:59:59") & "'))"
                        End If
                    End If
                End If
                ' The relative range runs from midnight spnDays days before now to the end of
                ' today. With spnDays = 7 it spans eight calendar days counting today, and with 0
                ' it spans only today. DateAdd with the negated value moves backward, so a
                ' negative spin value would put the start in the future.
                If rdoDays.SelectedIndex = 0 Then
                    If strSearchText = "" Then
                        strSearchText = "(" & strDateCond.ToString & " Between '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 00:00:00") & "' and '" & Format(Date.Now, "MM-dd-yyyy 23:59:59") & "')"
                        strSearchFolderQuery = "(" & strDateCond.ToString & " Between '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 00:00:00") & "' and '" & Format(Date.Now, "MM-dd-yyyy 23:59:59") & "')"
                    Else
                        ' When other conditions already exist, a range is added only for a spin
                        ' value of zero or more. When none exist, the range above is used whatever
                        ' the sign.
                        If spnDays.Value >= 0 Then
                            ' For saved search SS0004, both ends of the range use the day spnDays
                            ' days back. With spnDays = 3, only that single day matches, from
                            ' 00:00:00 to 23:59:59, rather than the span up to today.
                            If blnSaveSearch And strSaveSearchNo = "SS0004" Then
                                strSearchText = strSearchText.ToString() & " AND (" & strDateCond.ToString & " Between '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 00:00:00") & "' and '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 23:59:59") & "')"
                                If strSearchFolderQuery = "" Then
                                    strSearchFolderQuery = "(" & strDateCond.ToString & " Between '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 00:00:00") & "' and '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 23:59:59") & "')"
                                Else
                                    strSearchFolderQuery = strSearchFolderQuery.ToString() & " AND (" & strDateCond.ToString & " Between '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 00:00:00") & "' and '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 23:59:59") & "')"
                                End If
                            Else
                                strSearchText = strSearchText.ToString() & " AND (" & strDateCond.ToString & " Between '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 00:00:00") & "' and '" & Format(Date.Now, "MM-dd-yyyy 23:59:59") & "')"
                                If strSearchFolderQuery = "" Then
                                    strSearchFolderQuery = "(" & strDateCond.ToString & " Between '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 00:00:00") & "' and '" & Format(Date.Now, "MM-dd-yyyy 23:59:59") & "')"
                                Else
                                    strSearchFolderQuery = strSearchFolderQuery.ToString() & " AND (" & strDateCond.ToString & " Between '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 00:00:00") & "' and '" & Format(Date.Now, "MM-dd-yyyy 23:59:59") & "')"
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' spnSize is read as kilobytes and multiplied by 1024 to compare with FILESIZE in
            ' bytes, e.g. 5 gives FILESIZE >=5120. Val returns 0 for non-numeric text, so "At
            ' Least" then matches every size. Only the file query gets a size condition, and
            ' cmbSize text other than the two shown adds nothing.
            If cbkSize.Checked = True Then
                If cmbSize.Text = "At Least" Then
                    If strSearchText.ToString() <> "" Then
                        strSearchText = strSearchText.ToString() & " AND (FILESIZE >=" & Val(spnSize.Text) * 1024 & ")"
                    Else
                        strSearchText = "(FILESIZE >=" & Val(spnSize.Text) * 1024 & ")"
                    End If
                ElseIf cmbSize.Text = "At Most" Then
                    If strSearchText.ToString() <> "" Then
                        strSearchText = strSearchText.ToString() & " AND (FILESIZE <=" & Val(spnSize.Text) * 1024 & ")"
                    Else
                        strSearchText = "(FILESIZE <=" & Val(spnSize.Text) * 1024 & ")"
                    End If

                End If
            End If

            ' This snapshot is taken before the flag and profile conditions are added.
            ' strSearchTextForVN therefore holds only the text, owner, check-out, date and size
            ' filters.
            strSearchTextForVN = strSearchText

            ' The flag filter is ANDed onto both queries. It is skipped when no flag name is set,
            ' even if the box is checked.
            If cbkflag.Checked = True Then
                If Not strFlagName Is Nothing AndAlso strFlagName <> "" Then
                    If strSearchText.ToString() <> "" Then
                        strSearchText = strSearchText.ToString() & " AND (FLGNAME = '" & strFlagName & "')"
                    Else
                        strSearchText = "(FLGNAME = '" & strFlagName & "')"
                    End If

                    If strSearchFolderQuery = "" Then
                        strSearchFolderQuery = "(FLGNAME = '" & strFlagName & "')"
                    Else
                        strSearchFolderQuery = strSearchFolderQuery.ToString() & " AND (FLGNAME = '" & strFlagName & "')"
                    End If
                End If
            End If

            Dim iden As Integer = 1
            ' profilesearch starts as Nothing. VB treats Nothing as equal to "", so the emptiness
            ' checks below work before it is ever assigned.
            Dim profilesearch As String
            Dim strCompare As String
            ' "-99" in the three lookups means nothing is chosen, as the branch comments below
            ' show. strDataType is decided first. With a value but no property, it comes from
            ' finddatatype on the value; with both, it comes from the DATATYPE column of the
            ' chosen property's row. In the other cases it keeps whatever the field held before.
            If chkProfileSearch.Checked = True Then
                If lkpPropval.EditValue <> "-99" And lkupProperty.EditValue = "-99" Then
                    If Not lkpPropval.EditValue Is Nothing Then
                        strDataType = finddatatype(lkpPropval.EditValue)
                    Else
                        strDataType = ""
                    End If
                ElseIf Not lkpPropval.EditValue = "-99" AndAlso Not lkupProperty.EditValue = "-99" Then
                    Dim drpro As DataRowView = lkupProperty.Properties.GetDataSourceRowByKeyValue(lkupProperty.EditValue)
                    strDataType = drpro("DATATYPE")
                End If

                ' strCompare stays Nothing for any criteria index beyond 2, which makes the <> "="
                ' tests below true.
                If cmbCriteria.SelectedIndex = 0 Then
                    strCompare = "="
                ElseIf cmbCriteria.SelectedIndex = 1 Then
                    strCompare = "<"
                ElseIf cmbCriteria.SelectedIndex = 2 Then
                    strCompare = ">"
                End If

                ' Without free search, the lookup combination picks one of the blocks below. With
                ' none of the three set, profilesearch stays empty and no profile condition is
                ' added.
                If Not blnFreeSearch Then
                    'if selecting only profile
                    If Not lkupProfile.EditValue = "-99" AndAlso lkpPropval.EditValue = "-99" AndAlso lkupProperty.EditValue = "-99" Then
                        profilesearch = "(F.PROFID = '" & lkupProfile.EditValue & "')"
                    End If

                    'When only a property is selected.
                    If lkupProfile.EditValue = "-99" AndAlso lkpPropval.EditValue = "-99" AndAlso Not lkupProperty.EditValue = "-99" Then
                        profilesearch = "pp.propertyid= '" & lkupProperty.EditValue & "'"
                    End If

                    'this block is to get all the documents with any profile name as that of the value of the user.
                    If lkupProfile.EditValue = "-99" AndAlso Not lkpPropval.EditValue = "-99" AndAlso lkupProperty.EditValue = "-99" Then
                        ' With a value but no profile or property, Text uses a contains match for
                        ' "=" (LIKE '%v%') and a direct comparison for < or >. Numeric, and Date
                        ' with < or >, only limit rows to values the database reads as numbers or
                        ' dates and set blnLinqProfile; the chosen value itself is not compared in
                        ' this SQL. A Nothing value searches for rows with no property value.
                        If Not lkpPropval.EditValue Is Nothing Then
                            If strDataType = "Text" Then
                                If strCompare <> "=" Then
                                    profilesearch = "(PROPERTYVALUE " & strCompare & "'" & Replace(lkpPropval.EditValue.ToString(), "'", "''") & "')"
                                Else
                                    profilesearch = "(PROPERTYVALUE like '%" & Replace(lkpPropval.EditValue.ToString(), "'", "''") & "%')"
                                End If

                            ElseIf strDataType = "Numeric" Then
                                blnLinqProfile = True
                                profilesearch = "isnumeric(fp.propertyvalue)=1"
                            ElseIf strDataType = "Date" Then
                                If strCompare <> "=" Then
                                    blnLinqProfile = True
                                    profilesearch = " isdate(fp.propertyvalue)=1 "
                                Else
                                    profilesearch = "(PROPERTYVALUE " & strCompare & "'" & Replace(lkpPropval.EditValue.ToString(), "'", "''") & "')"
                                End If

                            End If
                        Else
                            profilesearch = " (PROPERTYVALUE IS NULL) "
                        End If
                    End If

                    'When profile and property are selected but no value.
                    If Not lkupProfile.EditValue = "-99" AndAlso lkpPropval.EditValue = "-99" AndAlso Not lkupProperty.EditValue = "-99" Then
                        ' With a profile and property but no value, this matches rows carrying
                        ' that property in the profile, or rows of the profile that have no
                        ' property at all.
                        profilesearch = "(PROPERTYID='" & lkupProperty.EditValue & "' AND fp.PROFILEID='" & lkupProfile.EditValue & "')  or (fp.PROFILEID='" & lkupProfile.EditValue & "' and PROPERTYID IS NULL)"

                    End If
                    'When profile and value are selected but no property.
                    If Not lkupProfile.EditValue = "-99" AndAlso Not lkpPropval.EditValue = "-99" AndAlso lkupProperty.EditValue = "-99" Then
                        ' The same data-type rules as the value-only case apply, now also
                        ' restricted to the chosen profile. An unrecognised data type falls back
                        ' to rows of the profile whose value is null.
                        If strDataType = "Text" Then
                            If strCompare <> "=" Then
                                profilesearch = "(fp.PROFILEID='" & lkupProfile.EditValue & "' AND PROPERTYVALUE " & strCompare & "'" & Replace(lkpPropval.EditValue.ToString(), "'", "''") & "')"
                            Else
                                profilesearch = "(fp.PROFILEID='" & lkupProfile.EditValue & "' AND PROPERTYVALUE like '%" & Replace(lkpPropval.EditValue.ToString(), "'", "''") & "%')"
                            End If
                        ElseIf strDataType = "Numeric" Then
                            blnLinqProfile = True
                            profilesearch = "(fp.PROFILEID='" & lkupProfile.EditValue & "' And IsNumeric(fp.propertyvalue) = 1 )"
                        ElseIf strDataType = "Date" Then
                            If strCompare <> "=" Then
                                blnLinqProfile = True
                                profilesearch = "(fp.PROFILEID='" & lkupProfile.EditValue & "' AND isdate(fp.propertyvalue)=1)"
                            Else
                                profilesearch = "(fp.PROFILEID='" & lkupProfile.EditValue & "' AND PROPERTYVALUE" & strCompare & "'" & Replace(lkpPropval.EditValue.ToString(), "'", "''") & "')"

                            End If

                        Else
                            profilesearch = " (fp.PROFILEID='" & lkupProfile.EditValue & "' AND PROPERTYVALUE IS NULL) "
                        End If
                    End If

                    'When property and value are selected but no profile.
                    If lkupProfile.EditValue = "-99" AndAlso Not lkpPropval.EditValue = "-99" AndAlso Not lkupProperty.EditValue = "-99" Then
                        ' A blank value text with a property selected searches for rows of that
                        ' property that have no value.
                        If lkpPropval.EditValue.ToString().Trim() <> "" Then
                            If strDataType = "Text" Then
                                If strCompare <> "=" Then
                                    profilesearch = "(PROPERTYID='" & lkupProperty.EditValue & "' AND PROPERTYVALUE" & strCompare & "'" & Replace(lkpPropval.EditValue.ToString(), "'", "''") & "')"
                                Else
                                    profilesearch = "(PROPERTYID='" & lkupProperty.EditValue & "' AND PROPERTYVALUE like '%" & Replace(lkpPropval.EditValue.ToString(), "'", "''") & "')"
                                End If
                            ElseIf strDataType = "Numeric" Then
                                blnLinqProfile = True
                                profilesearch = "(PROPERTYID='" & lkupProperty.EditValue & "' And IsNumeric(fp.propertyvalue) = 1)"
                            ElseIf strDataType = "Date" Then
                                If strCompare <> "=" Then
                                    blnLinqProfile = True
                                    profilesearch = "(PROPERTYID='" & lkupProperty.EditValue & "')"
                                Else
                                    profilesearch = "(PROPERTYID='" & lkupProperty.EditValue & "' AND PROPERTYVALUE " & strCompare & "'" & Replace(lkpPropval.EditValue.ToString(), "'", "''") & "')"
                                End If
                            End If
                        Else
                            profilesearch = "(pp.propertyid= '" & lkupProperty.EditValue & "' AND fp.propertyvalue IS null)"
                        End If
                    End If
                    ' With all three chosen, property, profile and value must all match under the
                    ' same data-type rules. An unrecognised data type matches null values for that
                    ' property and profile.
                    If Not lkupProfile.EditValue = "-99" AndAlso Not lkpPropval.EditValue = "-99" AndAlso Not lkupProperty.EditValue = "-99" Then
                        If strDataType = "Text" Then
                            If strCompare <> "=" Then
                                profilesearch = "(PROPERTYID='" & lkupProperty.EditValue & "' AND fp.PROFILEID='" & lkupProfile.EditValue & "' AND PROPERTYVALUE" & strCompare & "'" & Replace(lkpPropval.EditValue.ToString(), "'", "''") & "')"
                            Else
                                profilesearch = "(PROPERTYID='" & lkupProperty.EditValue & "' AND fp.PROFILEID='" & lkupProfile.EditValue & "' AND PROPERTYVALUE like '%" & Replace(lkpPropval.EditValue.ToString(), "'", "''") & "%')"
                            End If


                        ElseIf strDataType = "Numeric" Then
                            blnLinqProfile = True
                            profilesearch = "(PROPERTYID='" & lkupProperty.EditValue & "' AND fp.PROFILEID='" & lkupProfile.EditValue & "' And IsNumeric(fp.propertyvalue) = 1)"
                        ElseIf strDataType = "Date" Then
                            If strCompare <> "=" Then
                                blnLinqProfile = True
                                profilesearch = "(PROPERTYID='" & lkupProperty.EditValue & "' AND fp.PROFILEID='" & lkupProfile.EditValue & "' And isdate(fp.propertyvalue) = 1)"
                            Else
                                profilesearch = "(PROPERTYID='" & lkupProperty.EditValue & "' AND fp.PROFILEID='" & lkupProfile.EditValue & "' AND PROPERTYVALUE " & strCompare & "'" & Replace(lkpPropval.EditValue.ToString(), "'", "''") & "')"
                            End If

                        Else
                            profilesearch = "(PROPERTYID='" & lkupProperty.EditValue & "' AND fp.PROFILEID='" & lkupProfile.EditValue & "' And fp.propertyvalue is null )"
                        End If

                    End If
                Else
                    ' Free search ignores the current lookup selections. It takes every profile ID
                    ' and property ID in the lookups' data sources, skipping the "-99" entry, and
                    ' builds quoted IN lists; two profiles a and b give FP.PROFILEID IN ( 'a' ,
                    ' 'b' ).
                    Dim dt As DataTable = CType(lkupProfile.Properties, DevExpress.XtraEditors.Repository.RepositoryItemLookUpEditBase).DataSource
                    Dim strProfileID As String = ""
                    For Each drPro As DataRow In dt.Rows
                        If Not drPro("PROFILEID") = "-99" Then
                            If strProfileID = "" Then
                                strProfileID = " '" & drPro("PROFILEID") & "' "
                            Else
                                strProfileID &= ", " & "'" & drPro("PROFILEID") & "' "
                            End If
                        End If
                    Next
                    If strProfileID <> "" Then
                        profilesearch = "(" & "FP.PROFILEID IN (" & strProfileID & "))"
                    End If
                    Dim dtProp As DataTable = CType(lkupProperty.Properties, DevExpress.XtraEditors.Repository.RepositoryItemLookUpEditBase).DataSource
                    Dim strPropID As String = ""
                    For Each drProp As DataRow In dtProp.Rows
                        If Not drProp("PROPERTYID") = "-99" Then
                            If strPropID = "" Then
                                strPropID = " '" & drProp("PROPERTYID") & "' "
                            Else
                                strPropID &= ", " & "'" & drProp("PROPERTYID") & "' "
                            End If
                        End If
                    Next
                    ' The property list is ORed with the profile list, so a row matches if it
                    ' belongs to any listed profile or carries any listed property.
                    If strPropID <> "" Then
                        If profilesearch = "" Then
                            profilesearch = "(" & "PP.PROPERTYID IN (" & strPropID & "))"
                        Else
                            profilesearch &= "OR" & "(" & "PP.PROPERTYID IN (" & strPropID & "))"
                        End If
                    End If

                    Dim strFreeSearchArray() As String
                    Dim strFreeText As String = txtFreeTextSearch.Text.Trim()
                    Dim strProfileFreeSearch As String
                    ' The free text is split on single spaces, and each word becomes a contains
                    ' match ORed with the others. For example, "red car" gives PROPERTYVALUE LIKE
                    ' '%red%' OR PROPERTYVALUE LIKE '%car%'. Empty text or doubled spaces produce
                    ' an empty word whose '%%' pattern matches any non-null value.
                    ' strProfileFreeSearch starts as Nothing, which VB treats as "" on the first
                    ' pass.
                    strFreeSearchArray = strFreeText.Split(" ")

                    For Each strSearchValue As String In strFreeSearchArray
                        If strProfileFreeSearch = "" Then
                            strProfileFreeSearch = "PROPERTYVALUE LIKE '%" & Replace(strSearchValue, "'", "''") & "%' "
                        Else

                            strProfileFreeSearch &= " OR PROPERTYVALUE LIKE '%" & Replace(strSearchValue, "'", "''") & "%' "
                        End If

                    Next
                    ' The word conditions are ORed with the ID lists, widening the match rather
                    ' than narrowing it.
                    If profilesearch = "" Then
                        profilesearch = strProfileFreeSearch
                    Else
                        profilesearch &= " OR " & strProfileFreeSearch
                    End If

                End If
                ' In free search the profile condition is ORed onto the existing filters, widening
                ' the result. Otherwise it is wrapped in parentheses and ANDed, narrowing it. With
                ' an existing (X) and profile condition P, this gives (X) AND (P), or (X) OR P in
                ' free search.
                If Not profilesearch = "" Then
                    If strSearchText = "" Then
                        strSearchText = profilesearch
                    Else
                        strSearchText = strSearchText.ToString() & If(blnFreeSearch, " OR " & profilesearch, " AND (" & profilesearch & ")")
                    End If

                    If strSearchFolderQuery = "" Then
                        strSearchFolderQuery = profilesearch
                    Else
                        strSearchFolderQuery = strSearchFolderQuery.ToString() & If(blnFreeSearch, " OR " & profilesearch, " AND (" & profilesearch & ")")
                    End If
                End If
            End If

        Catch ex As Exception
            ' Errors are logged and shown in a message box only when show_error is set. The method
            ' then returns normally, with the fields in whatever state they had reached.
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub



#End Region
End Class
End Namespace
