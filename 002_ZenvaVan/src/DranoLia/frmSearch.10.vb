' Builds a full-text query string from the search form's checkboxes and filters, then pulls
' matching file records from the socket connection and adds one row per match to the search
' results table. The query is assembled into the shared field strSearchQuery and is appended to
' its current value, which this method does not clear. The record loop reads strSearchPath,
' blnAdvSearch and the cancellation flag MainModule.blnSearchThread. Any exception is logged, and
' it is also shown to the user when Show_Error is set.
Imports FirebirdSql.Data.FirebirdClient
Imports System.IO
Namespace DranoLia
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    Sub SetSearchQuery()
        Try
            ' The search flag stops the method before any work, and the loop checks it again for
            ' each record, so raising it cancels the search midway.
            If MainModule.blnSearchThread = True Then Exit Sub
            ' Replacing Nothing with an empty string keeps the later strSearchText.ToString calls
            ' from failing on a missing value.
            If MainModule.blnSaveSearch = False And strSearchText = Nothing Then
                strSearchText = ""
            End If
            ' Text clauses for the checked fields are joined with OR, so a file matches when any
            ' checked field contains the text.
            If cbkFileName.Checked = True And strSearchText.ToString <> "" Then ' FILENAME:IMAGE
                strSearchQuery = "(FILENAME:" & strSearchText.ToString & ")"
            End If
            If cbkDescription.Checked = True And strSearchText.ToString <> "" Then ' FILEDESC:IMAGE
                If strSearchQuery.ToString <> "" Then
                    ' Each field prefix is repeated after every " AND ", so a multi-term search
                    ' such as "invoice AND draft" becomes "(FILEDESC:invoice AND FILEDESC:draft)"
                    ' rather than qualifying only the first term.
                    strSearchQuery = strSearchQuery.ToString & " OR ((FILEDESC:" & strSearchText.ToString.Replace(" AND ", " AND FILEDESC:") & "))"
                Else
                    strSearchQuery = "(FILEDESC:" & strSearchText.ToString.Replace(" AND ", " AND FILEDESC:") & ")"
                End If
            End If
            If cbkInsideFile.Checked = True And strSearchText.ToString <> "" Then ' TEXT:IMAGE
                If strSearchQuery.ToString <> "" Then
                    ' Asterisks are removed only for the inside-file TEXT clause; the other fields
                    ' keep them.
                    strSearchQuery = strSearchQuery.ToString & " OR ((TEXT:" & Replace(strSearchText.ToString, "*", "").ToString.Replace(" AND ", " AND TEXT:") & "))"
                Else
                    strSearchQuery = "(TEXT:" & Replace(strSearchText.ToString, "*", "").Replace(" AND ", " AND TEXT:") & ")"
                End If
            End If
            If cbkversionnote.Checked = True And strSearchText.ToString <> "" Then ' VERSIONNOTE:IMAGE
                If strSearchQuery.ToString <> "" Then
                    strSearchQuery = strSearchQuery.ToString & " OR ((VERSIONNOTE:" & strSearchText.ToString.Replace(" AND ", " AND VERSIONNOTE:") & "))"
                Else
                    strSearchQuery = "(VERSIONNOTE:" & strSearchText.ToString.Replace(" AND ", " AND VERSIONNOTE:") & ")"
                End If
            End If
            If ChkAnnotation.Checked = True And strSearchText.ToString <> "" Then ' NOTES:IMAGE
                If strSearchQuery.ToString <> "" Then
                    strSearchQuery = strSearchQuery.ToString & " OR ((NOTES:" & strSearchText.ToString.Replace(" AND ", " AND NOTES:") & "))"
                Else
                    strSearchQuery = "(NOTES:" & strSearchText.ToString.Replace(" AND ", " AND NOTES:") & ")"
                End If
            End If
            ' From here on, filters are combined with AND. The first wrap gives "(" & query & ")
            ' AND ((clause)", which leaves one group open. Later filters see a query starting with
            ' "((" or "(+" and add " AND (clause)" inside that group. The group is closed at the
            ' end.
            If strOwnerID.ToString <> "" Then ' OWNERID:IMAGE
                If strSearchQuery.ToString <> "" Then
                    strSearchQuery = "(" & strSearchQuery.ToString & ") AND ((OWNERID:" & strOwnerID.ToString & ")"
                Else
                    ' With no text clauses, the filter starts as a required "+(...)" term. A later
                    ' filter wraps it as "(+(OWNERID:x)) AND ((...)", so the query then starts
                    ' with "(+".
                    strSearchQuery = "+(OWNERID:" & strOwnerID.ToString & ")"
                End If
            End If
            If strCheckoutby.ToString <> "" Then ' CHECKOUTBY: IMAGE
                If strSearchQuery.ToString <> "" Then
                    If strSearchQuery.StartsWith("((") Or strSearchQuery.StartsWith("(+") Then
                        strSearchQuery = strSearchQuery.ToString & " AND (CHECKOUTBY:" & strCheckoutby.ToString & ")"
                    Else
                        strSearchQuery = "(" & strSearchQuery.ToString & ") AND ((CHECKOUTBY:" & strCheckoutby.ToString & ")"
                    End If
                Else
                    strSearchQuery = "+(CHECKOUTBY:" & strCheckoutby.ToString & ")"
                End If
            End If
            ' The two radio groups are checked one after the other, so each one whose index is 0
            ' adds its own date range on the field named by strDateCond.
            If cbkDate.Checked = True Then
                If rdoDate.SelectedIndex = 0 Then
                    If strSearchQuery.ToString <> "" Then
                        If strSearchQuery.StartsWith("((") Or strSearchQuery.StartsWith("(+") Then
                            ' Both picker values are formatted as yyyyMMdd, giving an inclusive
                            ' range such as "[20240101 TO 20240131]" on that date field.
                            strSearchQuery = strSearchQuery.ToString & " AND (" & strDateCond.ToString & ":[" & Format(CDate(dtpFrom.EditValue), "yyyyMMdd") & " TO " & Format(CDate(dtpThrough.EditValue), "yyyyMMdd") & "])"
                        Else
                            strSearchQuery = "(" & strSearchQuery.ToString & ") AND ((" & strDateCond.ToString & ":[" & Format(CDate(dtpFrom.EditValue), "yyyyMMdd") & " TO " & Format(CDate(dtpThrough.EditValue), "yyyyMMdd") & "])"
                        End If
                    Else
                        strSearchQuery = "+(" & strDateCond.ToString & ":[" & Format(CDate(dtpFrom.EditValue), "yyyyMMdd") & " TO " & Format(CDate(dtpThrough.EditValue), "yyyyMMdd") & "])"
                    End If
                End If
                ' This range runs from ten days before now up to today, both formatted as
                ' yyyyMMdd.
                If rdoDays.SelectedIndex = 0 Then
                    If strSearchQuery.ToString <> "" Then
                        If strSearchQuery.StartsWith("((") Or strSearchQuery.StartsWith("(+") Then
                            strSearchQuery = strSearchQuery.ToString & " AND (" & strDateCond.ToString & ":[" & Format(DateAdd(DateInterval.Day, -10, Date.Now), "yyyyMMdd") & " TO " & Format(Date.Now, "yyyyMMdd") & "])"
                        Else
                            strSearchQuery = "(" & strSearchQuery.ToString & ") AND ((" & strDateCond.ToString & ":[" & Format(DateAdd(DateInterval.Day, -10, Date.Now), "yyyyMMdd") & " TO " & Format(Date.Now, "yyyyMMdd") & "])"
                        End If
                    Else
                        strSearchQuery = "+(" & strDateCond.ToString & ":[" & Format(DateAdd(DateInterval.Day, -10, Date.Now), "yyyyMMdd") & " TO " & Format(Date.Now, "yyyyMMdd") & "])"
                    End If
                End If
            End If
            If cbkSize.Checked = True Then
                If cmbSize.Text = "At Least" Then
                    If strSearchQuery.ToString <> "" Then
                        If strSearchQuery.ToString.StartsWith("((") Or strSearchQuery.StartsWith("(+") Then
                            ' The spinner value is left-padded to ten digits, so 2048 becomes
                            ' "0000002048". This matches the width of the fixed upper bound
                            ' 9999999999.
                            strSearchQuery = strSearchQuery.ToString & " AND (FILESIZE:[" & spnSize.Text.PadLeft(10, "0"c) & " TO 9999999999])"
                        Else
                            strSearchQuery = "(" & strSearchQuery.ToString & ") AND ((FILESIZE:[" & spnSize.Text.PadLeft(10, "0"c) & " TO 9999999999])"
                        End If
                    Else
                        strSearchQuery = "+(FILESIZE:[" & spnSize.Text.PadLeft(10, "0"c) & " TO 9999999999])"
                    End If
                ElseIf cmbSize.Text = "At Most" Then
                    If strSearchQuery.ToString <> "" Then
                        If strSearchQuery.StartsWith("((") Or strSearchQuery.StartsWith("(+") Then
                            strSearchQuery = strSearchQuery.ToString & " AND (FILESIZE:[0000000000 TO " & spnSize.Text.PadLeft(10, "0"c) & "])"
                        Else
                            strSearchQuery = "(" & strSearchQuery.ToString & ") AND ((FILESIZE:[0000000000 TO " & spnSize.Text.PadLeft(10, "0"c) & "])"
                        End If
                    Else
                        strSearchQuery = "+(FILESIZE:[0000000000 TO " & spnSize.Text.PadLeft(10, "0"c) & "])"
                    End If
                End If
            End If
            ' Unless all versions are requested, only records whose VERSIONFILE is 0 are matched.
            If blnAllVersion = False Then
                If strSearchQuery.ToString <> "" Then
                    If strSearchQuery.StartsWith("((") Or strSearchQuery.StartsWith("(+") Then
                        strSearchQuery = strSearchQuery.ToString & " AND (VERSIONFILE:0)"
                    Else
                        strSearchQuery = "(" & strSearchQuery.ToString & ") AND ((VERSIONFILE:0)"
                    End If
                Else
                    strSearchQuery = "+(VERSIONFILE:0)"
                End If
            End If
            ' This closes the group that the first AND wrap left open. Without it, "((FILENAME:a))
            ' AND ((VERSIONFILE:0)" would have an unbalanced parenthesis.
            If strSearchQuery.StartsWith("((") Or strSearchQuery.StartsWith("(+") Then
                strSearchQuery = strSearchQuery & ")"
            End If
            ' The loop stops at Length - 2, so the last element returned by SearchFiles is never
            ' turned into a row.
            Dim arrSearchFileList() As String = MainModule.mySocket.SearchFiles()
            For i As Integer = 0 To arrSearchFileList.Length - 2
                If MainModule.blnSearchThread = True Then Exit Sub
                ' Each record is split on ">". The code reads field 0 as name, 1 description, 2 to
                ' 4 created, modified and accessed dates, 5 path, 6 checkout user, 7 size in
                ' bytes, 8 ID, 9 score and 10 notes.
                Dim strRecords() As String = arrSearchFileList(i).Split(New Char() {">"c})

                ' Records are taken when the first search-path entry is the root value; otherwise
                ' the record's path must contain the second entry.
                If strSearchPath(0).ToString = "Docsvault" OrElse InStr(strRecords(5).ToString, strSearchPath(1).ToString) <> 0 Then

                    Dim blnFind As Boolean = False

                    ' In advanced mode the record's ID must also pass AdvanceSearchCheck;
                    ' otherwise every record inside the path scope is added.
                    If blnAdvSearch = True Then
                        If AdvanceSearchCheck(strRecords(8)) = True Then
                            blnFind = True
                        Else
                            blnFind = False
                        End If
                    ElseIf blnAdvSearch = False Then
                        blnFind = True
                    End If
                    If blnFind = True Then


                        Dim drwSearchRec As DataRow
                        drwSearchRec = dtSearchTab.NewRow
                        drwSearchRec.Item("Name") = strRecords(0)

                        Dim strDisplaySize As String
                        ' The byte count is divided by 1024 and rounded with CInt, which rounds
                        ' halves to even, so 1536 bytes shows "2 KB". A 300-byte file rounds to "0
                        ' KB" and is shown as "1 KB".
                        strDisplaySize = CInt(Val(strRecords(7)) / 1024).ToString & " KB"

                        If strDisplaySize = "0 KB" Then
                            drwSearchRec.Item("Display Size") = "1 KB"
                        Else
                            drwSearchRec.Item("Display Size") = strDisplaySize
                        End If

                        ' The created date in field 2 is read as yyyyMMdd: four digits of year,
                        ' two of month, and the rest as day.
                        Dim dtmDate As DateTime = New DateTime(CInt(strRecords(2).Substring(0, 4)), CInt(strRecords(2).Substring(4, 2)), CInt(strRecords(2).Substring(6)))
                        Dim dtmDate1, dtmDate2 As DateTime
                        drwSearchRec.Item("Created Date") = dtmDate
                        ' Modified and accessed dates, checkout user and description are filled
                        ' only when the ID is exactly ten characters long; other rows leave those
                        ' columns unset.
                        If strRecords(8).Length = 10 Then
                            dtmDate1 = New DateTime(CInt(strRecords(3).Substring(0, 4)), CInt(strRecords(3).Substring(4, 2)), CInt(strRecords(3).Substring(6)))
                            drwSearchRec.Item("Modified Date") = dtmDate1
                            dtmDate2 = New DateTime(CInt(strRecords(4).Substring(0, 4)), CInt(strRecords(4).Substring(4, 2)), CInt(strRecords(4).Substring(6)))
                            drwSearchRec.Item("Accessed Date") = dtmDate2
                            drwSearchRec.Item("Check Out") = strRecords(6)
                            drwSearchRec.Item("Description") = strRecords(1)

                        End If
                        drwSearchRec.Item("Path") = strRecords(5)
                        drwSearchRec.Item("Version") = ""
                        drwSearchRec.Item("Icon") = ""
                        ' IDs starting with "FD" get icon index 0, and later the tag "b". Other
                        ' records get an icon chosen by extension and checkout state.
                        If strRecords(8).Substring(0, 2) = "FD" Then
                            drwSearchRec.Item("Icon") = 0
                        Else
                            Dim strFileName As String
                            Dim strFileExt As String
                            Dim intIntegrateIcon As Integer
                            strFileName = strRecords(0)
                            If InStr(strFileName, ".") <> 0 Then
                                ' The extension keeps its dot and is taken after the last dot, so
                                ' "a.tar.gz" gives ".gz". A name with no dot is used whole.
                                strFileExt = strFileName.Substring(strFileName.LastIndexOf("."))
                            Else
                                strFileExt = strFileName.ToString
                            End If
                            ' The checkout state sent to GetIconIDX is 1 when the current user
                            ' holds the checkout, 2 when another user does, and 0 when field 6 is
                            ' empty.
                            If strRecords(6) <> "" Then
                                If MainModule.strUserId = strRecords(6) Then
                                    intIntegrateIcon = 1
                                Else
                                    intIntegrateIcon = 2
                                End If
                            Else
                                intIntegrateIcon = 0
                            End If
                            drwSearchRec.Item("Icon") = MainModule.GetIconIDX(strFileExt, intIntegrateIcon, False)
                        End If
                        ' The score is scaled to a percentage and rounded with CInt, so 0.875
                        ' becomes "88%".
                        drwSearchRec.Item("Type") = CInt(CDbl(strRecords(9)) * 100) & "%"
                        ' Size is set only when field 7 is non-empty; otherwise the column keeps
                        ' its default.
                        If strRecords(7) <> "" Then
                            drwSearchRec.Item("Size") = CLng(strRecords(7))
                        End If
                        If strRecords(8).ToString.Substring(0, 2) = "FD" Then
                            drwSearchRec.Item("Tag") = "b"
                        Else
                            drwSearchRec.Item("Tag") = "C"
                        End If
                        drwSearchRec.Item("ID") = strRecords(8)
                        drwSearchRec.Item("thumbnail") = DBNull.Value
                        ' Notes fall back to an empty string when field 10 is Nothing.
                        If Not strRecords(10) Is Nothing Then
                            drwSearchRec.Item("Notes") = strRecords(10)
                        Else
                            drwSearchRec.Item("Notes") = ""
                        End If
                        dtSearchTab.Rows.Add(drwSearchRec)
                        ' The form processes pending messages after each added row, so the grid
                        ' can update while the loop is still running.
                        Application.DoEvents()
                    End If
                End If
            Next
        Catch ex As Exception
            ' The full exception text is always logged, and it is shown in a message box only when
            ' Show_Error is true.
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
