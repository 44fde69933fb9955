' Builds the filter text for a file-and-folder search from the state of the search form and keeps
' it in two shared fields: strSearchText for file rows and strSearchFolderQuery for folder rows.
' CheckConditionAndSetQueryFromDB first resets both fields. It then ORs together LIKE tests for
' each checked text field, wraps that group in parentheses, and ANDs on owner, checkout, date,
' size and flag filters. It reads strOwnerID, strCheckoutby, strDateCond, strFlagName and the
' saved-search fields, so these must be set before it runs, and callers read the two results after
' it returns. Errors in either method are logged and, when Show_Error is set, also shown in a
' message box.
Option Strict OFF
Option Explicit ON
Imports System.Management
Imports Microsoft.VisualBasic.Compatibility

Namespace DranoLia
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' strCond is the raw search text. rdoOption index 0 splits it on " Or ", index 1 splits it on
    ''' " And ", and index 2 uses it whole as one pattern. No wildcards are added, so a plain word
    ''' matches only an equal value unless the user types % or _ themselves.
    ''' </summary>
    Public Sub CheckConditionAndSetQueryFromDB(ByVal strCond As String)
        Try
            ' Both results are cleared first so an earlier search never carries into this one.
            ' Every later block tests for an empty string to decide whether to start a clause or
            ' join onto an existing one.
            strSearchText = ""
            strSearchFolderQuery = ""
            ' Doubling single quotes keeps the text inside its quoted literal, e.g. O'Neil becomes
            ' O''Neil. This runs before the splits below, so the quotes those splits insert remain
            ' real delimiters. A Nothing strCond compares equal to "" in the tests below, so every
            ' text block is skipped.
            If strCond IsNot Nothing Then strCond = strCond.Replace("'", "''")
            ' File and folder names feed both results. Tracing "a Or b" with option 0: the split
            ' yields a' Or upper(FileName) LIKE 'b, ToUpper raises the whole piece to upper case,
            ' and the result is (upper(FileName) LIKE 'A' OR UPPER(FILENAME) LIKE 'B'). The split
            ' is case-sensitive, so "a or b" stays a single pattern.
            If cbkFileName.Checked = True And strCond <> "" Then
                Select Case rdoOption.SelectedIndex
                    Case 0
                        strSearchText = "(upper(FileName) LIKE '" & Trim(strCond.Replace(" Or ", "' Or upper(FileName) LIKE '")).ToUpper & "')"
                        strSearchFolderQuery = "(upper(FolderName) like '" & Trim(strCond.Replace(" Or ", "' Or upper(FolderName) LIKE '")).ToUpper & "')"
                    Case 1
                        strSearchText = "(upper(FileName) LIKE '" & Trim(strCond.Replace(" And ", "' And upper(FileName) LIKE '")).ToUpper & "')"
                        strSearchFolderQuery = "(upper(FolderName) LIKE '" & Trim(strCond.Replace(" And ", "' And upper(FolderName) LIKE '")).ToUpper & "')"
                    Case 2
                        strSearchText = "(upper(FileName) LIKE '" & Trim(strCond.ToString.ToUpper()) & "')"
                        strSearchFolderQuery = "( upper(FolderName) LIKE '" & Trim(strCond.ToString.ToUpper()) & "')"
                End Select
            End If

            ' Descriptions start the clause when file names were not searched; otherwise they are
            ' ORed on. A row therefore matches when any checked text field matches.
            If cbkDescription.Checked = True And strCond <> "" Then
                If strSearchText = "" Then
                    Select Case rdoOption.SelectedIndex
                        Case 0
                            strSearchText = "(upper(FileDesc) LIKE '" & Trim(strCond.Replace(" Or ", "' Or upper(FileDesc) LIKE '")).ToUpper & "')"
                            strSearchFolderQuery = "(upper(FolderDesc) LIKE '" & Trim(strCond.Replace(" Or ", "' Or upper(FolderDesc) LIKE '")).ToUpper & "')"
                        Case 1
                            strSearchText = "(upper(FileDesc) LIKE '" & Trim(strCond.Replace(" And ", "' And upper(FileDesc) LIKE'")).ToUpper & "')"
                            strSearchFolderQuery = "(upper(FolderDesc) LIKE '" & Trim(strCond.Replace(" And ", "' And upper(FolderDesc) LIKE '")).ToUpper & "')"
                        Case 2
                            strSearchText = "(upper(FileDesc) LIKE '" & Trim(strCond.ToString.ToUpper()) & "')"

                            strSearchFolderQuery = "(upper(FolderDesc) LIKE '" & Trim(strCond.ToString.ToUpper()) & "')"
                    End Select
                Else
                    Select Case rdoOption.SelectedIndex
                        Case 0
                            strSearchText = strSearchText.Trim & " OR (upper(FileDesc) LIKE '" & Trim(strCond.Replace(" Or ", "' Or upper(FileDesc) LIKE '")).ToUpper & "')"
                            strSearchFolderQuery = strSearchFolderQuery.Trim & " OR (upper(FolderDesc) LIKE '" & Trim(strCond.Replace(" Or ", "' Or upper(FolderDesc) LIKE '")).ToUpper & "')"
                        Case 1
                            strSearchText = strSearchText.Trim & " OR (upper(FileDesc) LIKE '" & Trim(strCond.Replace(" And ", "' And upper(FileDesc) LIKE'")).ToUpper & "')"
                            strSearchFolderQuery = strSearchFolderQuery.Trim & " OR (upper(FolderDesc) LIKE '" & Trim(strCond.Replace(" And ", "' And upper(FolderDesc) LIKE '")).ToUpper & "')"
                        Case 2
                            strSearchText = strSearchText.Trim & " OR (upper(FileDesc) LIKE '" & Trim(strCond.ToString.ToUpper()) & "')"
                            strSearchFolderQuery = strSearchFolderQuery.Trim & " OR (upper(FolderDesc) LIKE '" & Trim(strCond.ToString.ToUpper()) & "')"
                    End Select
                End If
            End If

            ' Notes add only to the file query. Folder rows get no matching test, so
            ' strSearchFolderQuery is left as it is.
            If ChkAnnotation.Checked = True And strCond <> "" Then
                If strSearchText = "" Then
                    Select Case rdoOption.SelectedIndex
                        Case 0
                            strSearchText = "(upper(Notes) LIKE '" & Trim(strCond.Replace(" Or ", "' Or upper(Notes) LIKE'")).ToUpper & "')"
                        Case 1
                            strSearchText = "(upper(Notes) LIKE '" & Trim(strCond.Replace(" And ", "' And upper(Notes) LIKE'")).ToUpper & "')"
                        Case 2
                            strSearchText = "(upper(Notes) LIKE '" & strCond.ToString.Trim.ToUpper & "')"
                    End Select
                Else
                    Select Case rdoOption.SelectedIndex
                        Case 0
                            strSearchText = (strSearchText & " OR (upper(Notes) LIKE '" & Trim(strCond.Replace(" Or ", "' Or upper(Notes) LIKE '")).ToUpper & "')")
                        Case 1
                            strSearchText = strSearchText & " OR (Upper(Notes) LIKE '" & Trim(strCond.Replace(" And ", "' And upper(Notes) LIKE '")).ToUpper & "')"
                        Case 2
                            strSearchText = strSearchText & " OR (Upper(Notes) LIKE '" & Trim(strCond.ToString).ToUpper & "')"
                    End Select
                End If
            End If

            ' Version notes follow the same rule as notes and extend strSearchText only.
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
                            strSearchText = strSearchText & " OR (Upper(VersionNote) LIKE '" & Trim(strCond.Replace(" Or ", "' Or upper(VersionNote) LIKE '")).ToUpper & "')"
                        Case 1
                            strSearchText = strSearchText & " OR (Upper(VersionNote) LIKE '" & Trim(strCond.Replace(" And ", "' And upper(VersionNote) LIKE '")).ToUpper & "')"
                        Case 2
                            strSearchText = strSearchText & " OR (upper(VersionNote) LIKE '" & Trim(strCond.ToString).ToUpper & "')"
                    End Select
                End If
            End If

            ' Wrapping the OR group makes the AND filters below apply to the whole group rather
            ' than to its last term: (A OR B) AND owner, not A OR (B AND owner).
            If strSearchText <> "" Then
                strSearchText = "(" & strSearchText & ")"
            End If

            If strSearchFolderQuery <> "" Then
                strSearchFolderQuery = "(" & strSearchFolderQuery & ")"
            End If

            ' Owner and checkout filters are exact matches ANDed onto both queries, with each
            ' value trimmed and its quotes doubled.
            If strOwnerID.ToString <> "" Then
                If strSearchText = "" Then
                    strSearchText = "(OWNERID ='" & strOwnerID.ToString.Trim.Replace("'", "''") & "')"
                Else
                    strSearchText = strSearchText & " AND (OWNERID ='" & strOwnerID.ToString.Trim.Replace("'", "''") & "')"
                End If

                If strSearchFolderQuery = "" Then
                    strSearchFolderQuery = "(OWNERID ='" & strOwnerID.ToString.Trim.Replace("'", "''") & "')"
                Else
                    strSearchFolderQuery = strSearchFolderQuery & " AND (OWNERID ='" & strOwnerID.ToString.Trim.Replace("'", "''") & "')"
                End If

            End If

            ' An empty strCheckoutby adds nothing; only a non-empty value appends the CHECKOUTBY
            ' test.
            If strCheckoutby.ToString = "" Then
            Else
                If strSearchText = "" Then
                    strSearchText = "(CHECKOUTBY ='" & strCheckoutby.ToString.Trim.Replace("'", "''") & "')"
                Else
                    strSearchText = strSearchText & " AND (CHECKOUTBY ='" & strCheckoutby.ToString.Trim.Replace("'", "''") & "')"
                End If

                If strSearchFolderQuery = "" Then
                    strSearchFolderQuery = "(CHECKOUTBY ='" & strCheckoutby.ToString.Trim.Replace("'", "''") & "')"
                Else
                    strSearchFolderQuery = strSearchFolderQuery & " AND (CHECKOUTBY ='" & strCheckoutby.ToString.Trim.Replace("'", "''") & "')"
                End If
            End If

            ' Two independent date modes can each add a range on the expression held in
            ' strDateCond. rdoDate index 0 uses the dtpFrom and dtpThrough pickers, and rdoDays
            ' index 0 uses a count of days back from now. When both modes are selected, both
            ' ranges are added.
            If cbkDate.Checked = True Then
                If rdoDate.SelectedIndex = 0 Then
                    If strSearchText = "" Then

                        ' The From date gets a 00:00:00 time and the Through date gets 23:59:59,
                        ' so both end days are fully included. Dates are written month first.
                        strSearchText = "(" & strDateCond.ToString & " Between '" & Format(CDate(dtpFrom.EditValue), "MM-dd-yyyy 00:00:00") & "' AND '" & Format(CDate(dtpThrough.EditValue), "MM-dd-yyyy 23:59:59") & "')"
                        strSearchFolderQuery = "(" & strDateCond.ToString & " Between '" & Format(CDate(dtpFrom.EditValue), "MM-dd-yyyy 00:00:00") & "' AND '" & Format(CDate(dtpThrough.EditValue), "MM-dd-yyyy 23:59:59") & "')"
                    Else
                        strSearchText = strSearchText.ToString & " AND (" & strDateCond.ToString & " Between '" & Format(CDate(dtpFrom.EditValue), "MM-dd-yyyy 00:00:00") & "' AND '" & Format(CDate(dtpThrough.EditValue), "MM-dd-yyyy 23:59:59") & "')"

                        If strSearchFolderQuery = "" Then

                            strSearchFolderQuery = "(" & strDateCond.ToString & " Between '" & Format(CDate(dtpFrom.EditValue), "MM-dd-yyyy 00:00:00") & "' AND '" & Format(CDate(dtpThrough.EditValue), "MM-dd-yyyy 23:59:59") & "')"
                        Else
                            ' Here the earlier folder clause and the date range are wrapped
                            ' together in an extra pair of parentheses.
                            strSearchFolderQuery = "(" & strSearchFolderQuery.ToString & " AND (" & strDateCond.ToString & " Between '" & Format(CDate(dtpFrom.EditValue), "MM-dd-yyyy 00:00:00") & "' AND '" & Format(CDate(dtpThrough.EditValue), "MM-dd-yyyy 23:59:59") & "'))"
                        End If
                    End If
                End If

                ' Example: spnDays 7 gives a range from the start of the day seven days before now
                ' through the end of today.
                If rdoDays.SelectedIndex = 0 Then
                    If strSearchText = "" Then

                        strSearchText = "(" & strDateCond.ToString & " Between '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 00:00:00") & "' and '" & Format(Date.Now, "MM-dd-yyyy 23:59:59") & "')"
                        strSearchFolderQuery = "(" & strDateCond.ToString & " Between '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 00:00:00") & "' and '" & Format(Date.Now, "MM-dd-yyyy 23:59:59") & "')"

                    Else
                        ' When a clause already exists, a negative spnDays adds no date filter at
                        ' all.
                        If spnDays.Value >= 0 Then
                            ' For saved search -4 with blnSaveSearch set, both bounds use the same
                            ' day. The filter then covers only the single day spnDays back, e.g.
                            ' spnDays 1 covers just yesterday.
                            If blnSaveSearch = True And intSaveSearchNo = -4 Then
                                strSearchText = strSearchText.ToString & " AND (" & strDateCond.ToString & " Between '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 00:00:00") & "' and '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 23:59:59") & "')"
                                If strSearchFolderQuery = "" Then
                                    strSearchFolderQuery = "(" & strDateCond.ToString & " Between '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 00:00:00") & "' and '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 23:59:59") & "')"
                                Else
                                    strSearchFolderQuery = strSearchFolderQuery.ToString & " AND (" & strDateCond.ToString & " Between '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 00:00:00") & "' and '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 23:59:59") & "')"
                                End If
                            Else
                                strSearchText = strSearchText.ToString & " AND (" & strDateCond.ToString & " Between '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 00:00:00") & "' and '" & Format(Date.Now, "MM-dd-yyyy 23:59:59") & "')"
                                If strSearchFolderQuery = "" Then
                                    strSearchFolderQuery = "(" & strDateCond.ToString & " Between '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 00:00:00") & "' and '" & Format(Date.Now, "MM-dd-yyyy 23:59:59") & "')"
                                Else
                                    strSearchFolderQuery = strSearchFolderQuery.ToString & " AND (" & strDateCond.ToString & " Between '" & Format(DateAdd(DateInterval.Day, -spnDays.Value, Date.Now), "MM-dd-yyyy 00:00:00") & "' and '" & Format(Date.Now, "MM-dd-yyyy 23:59:59") & "')"
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' Size filters touch only the file query. spnSize is read with Val and multiplied by
            ' 1024, so 5 gives FILESIZE >= 5120, and text Val cannot parse becomes 0. Any cmbSize
            ' text other than the two labels adds nothing.
            If cbkSize.Checked = True Then
                If cmbSize.Text = "At Least" Then
                    If strSearchText.ToString <> "" Then
                        strSearchText = strSearchText.ToString & " AND (FILESIZE >=" & Val(spnSize.Text) * 1024 & ")"
                    Else

                        strSearchText = "(FILESIZE >=" & Val(spnSize.Text) * 1024 & ")"
                    End If

                ElseIf cmbSize.Text = "At Most" Then
                    If strSearchText.ToString <> "" Then
                        strSearchText = strSearchText.ToString & " AND (FILESIZE <=" & Val(spnSize.Text) * 1024 & ")"
                    Else
                        strSearchText = "(FILESIZE <=" & Val(spnSize.Text) * 1024 & ")"
                    End If
                End If
            End If

            If cbkFlag.Checked = True Then
                ' The flag test needs both the checkbox and a non-empty strFlagName. It is ANDed
                ' onto both queries with quotes doubled.
                If strFlagName Is Nothing = False AndAlso strFlagName <> "" Then
                    If strSearchText.ToString <> "" Then
                        strSearchText = strSearchText.ToString & " AND (FLGNAME = '" & strFlagName.Replace("'", "''") & "')"
                    Else
                        strSearchText = "(FLGNAME = '" & strFlagName.Replace("'", "''") & "')"
                    End If

                    If strSearchFolderQuery = "" Then
                        strSearchFolderQuery = "(FLGNAME = '" & strFlagName.Replace("'", "''") & "')"
                    Else
                        strSearchFolderQuery = strSearchFolderQuery.ToString & " AND (FLGNAME = '" & strFlagName.Replace("'", "''") & "')"
                    End If

                End If

            End If

        Catch ex As Exception
            ' An error stops building midway, so the two fields may hold a partial clause when
            ' this returns.
            WriteLog(ex.ToString())
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Branches on the saved-search number; cases -1 through -6 match the values of
    ''' intSaveSearchNo, such as the -4 tested above.
    ''' </summary>
    Public Sub SetSaveSearchQueryFromDB()
        Try

            Select Case intSaveSearchNo
                Case "-1"

                Case "-2"

                Case "-3"

                Case "-4"

                Case "-5"

                Case "-6"

            End Select
        Catch ex As Exception
            ' Errors here are handled the same way as in CheckConditionAndSetQueryFromDB: logged,
            ' then shown only when Show_Error is set.
            WriteLog(ex.ToString())
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
