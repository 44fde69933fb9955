' Builds a field-qualified query from the search form's checkboxes and lookups, sends it with the
' user ID over mySocket, and turns each returned record into a row of dtSearchTab. The lookup,
' date-mode, version and path handlers only store values in shared form fields (strOwnerID,
' strCheckoutby, strDateCond, blnAllVersion, strSearchPath). SetSearchQuery reads those fields
' when it runs, so the handlers must have run first for the user's choices to count.
' blnSearchThread acts as a stop flag: it blocks building a new query and ends the row loop. Every
' method logs exceptions with WriteLog and shows them only when show_error is True.
Imports DevExpress.XtraEditors
Imports System.IO
Imports System.IO.IsolatedStorage
Imports System.Data.SqlClient
Imports DVProIPC
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Text clauses come first and are joined with OR. Filters (owner, checkout, date, size,
    ''' version) are then joined with AND. The first filter wraps the text part as "(" + query + ")
    ''' AND ((" + filter + ")", which leaves one group open. Later filters see the leading "((" or
    ''' "(+" and append " AND (filter)" inside that group, and the closing ")" near the end seals
    ''' it.
    ''' </summary>
    Public Sub SetSearchQuery()
        Try
            ' While blnSearchThread is True, nothing is built or sent.
            If blnSearchThread = True Then Exit Sub

            ' A Nothing search text is turned into "" only when blnSaveSearch is False, so the
            ' ToString calls below can run. Otherwise strSearchText is used as it stands.
            If blnSaveSearch = False Then
                If strSearchText = Nothing Then
                    strSearchText = ""
                End If
            End If
            ' VB's And evaluates both sides, so strSearchText.ToString runs even when the box is
            ' unchecked. The file-name clause assigns rather than appends, so when it is checked
            ' it begins the query.
            If cbkFileName.Checked = True And strSearchText.ToString <> "" Then
                strSearchQuery = "(FILENAME:" + strSearchText.ToString + ")"
            End If
            ' Each " AND " in the text is qualified with the field. For example, "red AND blue"
            ' becomes "(FILEDESC:red AND FILEDESC:blue)" when alone, or " OR ((FILEDESC:red AND
            ' FILEDESC:blue))" when appended.
            If cbkDescription.Checked = True And strSearchText.ToString <> "" Then
                If strSearchQuery.ToString <> "" Then
                    strSearchQuery = strSearchQuery.ToString + " OR " + "((FILEDESC:" + strSearchText.ToString.Replace(" AND ", " AND FILEDESC:") + "))"
                Else
                    strSearchQuery = "(FILEDESC:" + strSearchText.ToString.Replace(" AND ", " AND FILEDESC:") + ")"
                End If
            End If
            ' Asterisks are stripped for the TEXT field only: "rep*" searches TEXT for "rep",
            ' while the other fields get "rep*".
            If cbkInsideFile.Checked = True And strSearchText.ToString <> "" Then
                If strSearchQuery.ToString <> "" Then
                    strSearchQuery = strSearchQuery.ToString + " OR " + "((TEXT:" + Replace(strSearchText.ToString, "*", "").ToString.Replace(" AND ", " AND TEXT:") + "))"
                Else
                    strSearchQuery = "(TEXT:" + Replace(strSearchText.ToString, "*", "").Replace(" AND ", " AND TEXT:") + ")"
                End If
            End If
            If cbkversionnote.Checked = True And strSearchText.ToString <> "" Then
                If strSearchQuery.ToString <> "" Then
                    strSearchQuery = strSearchQuery.ToString + " OR " + "((VERSIONNOTE:" + strSearchText.ToString.Replace(" AND ", " AND VERSIONNOTE:") + "))"
                Else
                    strSearchQuery = "(VERSIONNOTE:" + strSearchText.ToString.Replace(" AND ", " AND VERSIONNOTE:") + ")"
                End If
            End If

            If ChkAnnotation.Checked = True And strSearchText.ToString <> "" Then
                If strSearchQuery.ToString <> "" Then
                    strSearchQuery = strSearchQuery.ToString + " OR " + "((NOTES:" + strSearchText.ToString.Replace(" AND ", " AND NOTES:") + "))"
                Else
                    strSearchQuery = "(NOTES:" + strSearchText.ToString.Replace(" AND ", " AND NOTES:") + ")"
                End If
            End If

            ' The owner ID comes from column 1 of the row chosen in lkupOwner.
            If strOwnerID.ToString <> "" Then
                If strSearchQuery.ToString <> "" Then
                    ' Example: "(FILENAME:abc)" with owner u1 becomes "((FILENAME:abc)) AND
                    ' ((OWNERID:u1)", with one "(" still open.
                    strSearchQuery = "(" & strSearchQuery.ToString & ") AND" + " ((OWNERID:" + strOwnerID.ToString + ")"
                Else
                    ' With no text clause, the filter starts the query with a leading "+". A
                    ' following filter then wraps it, giving "(+(OWNERID:u1)) AND ((...".
                    strSearchQuery = "+(OWNERID:" & strOwnerID.ToString & ")"
                End If
            End If
            If strCheckoutby.ToString <> "" Then
                If strSearchQuery.ToString <> "" Then
                    ' A leading "((" or "(+" means an earlier filter already wrapped the query and
                    ' left its group open, so this filter is added inside that group. A text-only
                    ' query starts with "(FIELD:" and is wrapped here instead.
                    If strSearchQuery.StartsWith("((") Or strSearchQuery.StartsWith("(+") Then
                        strSearchQuery = strSearchQuery.ToString + " AND" + " (CHECKOUTBY:" + strCheckoutby.ToString + ")"
                    Else
                        strSearchQuery = "(" & strSearchQuery.ToString & ") AND" + " ((CHECKOUTBY:" + strCheckoutby.ToString + ")"
                    End If
                Else
                    strSearchQuery = "+(CHECKOUTBY:" & strCheckoutby.ToString & ")"
                End If
            End If
            If cbkDate.Checked = True Then
                ' rdoDate and rdoDays are tested separately, so both ranges are added when both
                ' have index 0.
                If rdoDate.SelectedIndex = 0 Then
                    If strSearchQuery.ToString <> "" Then
                        If strSearchQuery.StartsWith("((") Or strSearchQuery.StartsWith("(+") Then
                            ' Both editor values pass through CDate and are formatted as yyyyMMdd,
                            ' forming a "[from TO through]" range on the field chosen through
                            ' cmdDateMode.
                            strSearchQuery = strSearchQuery.ToString + " AND" + " (" + strDateCond.ToString + ":[" + Format(CDate(dtpFrom.EditValue), "yyyyMMdd") + " TO " + Format(CDate(dtpThrough.EditValue), "yyyyMMdd") + "])"
                        Else
                            strSearchQuery = "(" & strSearchQuery.ToString & ") AND" + " ((" + strDateCond.ToString + ":[" + Format(CDate(dtpFrom.EditValue), "yyyyMMdd") + " TO " + Format(CDate(dtpThrough.EditValue), "yyyyMMdd") + "])"
                        End If
                    Else
                        strSearchQuery = "+(" & strDateCond.ToString & ":[" + Format(CDate(dtpFrom.EditValue), "yyyyMMdd") + " TO " + Format(CDate(dtpThrough.EditValue), "yyyyMMdd") & "])"
                    End If
                End If
                If rdoDays.SelectedIndex = 0 Then
                    If strSearchQuery.ToString <> "" Then
                        If strSearchQuery.StartsWith("((") Or strSearchQuery.StartsWith("(+") Then
                            ' The range runs from the date ten days before now through today, both
                            ' formatted as yyyyMMdd.
                            strSearchQuery = strSearchQuery.ToString + " AND" + " (" + strDateCond.ToString + ":[" + Format(DateAdd(DateInterval.Day, -10, Date.Now), "yyyyMMdd") + " TO " + Format(Date.Now, "yyyyMMdd") + "])"
                        Else
                            strSearchQuery = "(" & strSearchQuery.ToString & ") AND" + " ((" + strDateCond.ToString + ":[" + Format(DateAdd(DateInterval.Day, -10, Date.Now), "yyyyMMdd") + " TO " + Format(Date.Now, "yyyyMMdd") + "])"
                        End If
                    Else
                        strSearchQuery = "+(" & strDateCond.ToString & ":[" + Format(DateAdd(DateInterval.Day, -10, Date.Now), "yyyyMMdd") + " TO " + Format(Date.Now, "yyyyMMdd") & "])"
                    End If
                End If
            End If
            If cbkSize.Checked = True Then
                ' Only "At Least" and "At Most" add a size clause. Any other text in cmbSize adds
                ' none.
                If cmbSize.Text = "At Least" Then
                    If strSearchQuery.ToString <> "" Then
                        If strSearchQuery.ToString.StartsWith("((") Or strSearchQuery.StartsWith("(+") Then
                            ' Sizes are padded to ten digits, the width of the upper bound
                            ' 9999999999, so range bounds compare in numeric order when compared
                            ' as text. Example: 512 becomes "0000000512".
                            strSearchQuery = strSearchQuery.ToString + " AND" + " (FILESIZE:[" + spnSize.Text.PadLeft(10, "0") + " TO 9999999999])"
                        Else
                            strSearchQuery = "(" & strSearchQuery.ToString & ") AND" + " ((FILESIZE:[" + spnSize.Text.PadLeft(10, "0") + " TO 9999999999])"
                        End If
                    Else
                        strSearchQuery = "+(FILESIZE:[" & spnSize.Text.PadLeft(10, "0") + " TO 9999999999])"
                    End If
                ElseIf cmbSize.Text = "At Most" Then
                    If strSearchQuery.ToString <> "" Then
                        If strSearchQuery.StartsWith("((") Or strSearchQuery.StartsWith("(+") Then
                            ' The lower bound is written as ten zeros so that both ends have ten
                            ' digits.
                            strSearchQuery = strSearchQuery.ToString + " AND" + " (FILESIZE:[0000000000 TO " + spnSize.Text.PadLeft(10, "0") + "])"
                        Else
                            strSearchQuery = "(" & strSearchQuery.ToString & ") AND" + " ((FILESIZE:[0000000000 TO " + spnSize.Text.PadLeft(10, "0") + "])"
                        End If
                    Else
                        strSearchQuery = "+(FILESIZE:[0000000000 TO " + spnSize.Text.PadLeft(10, "0") + "])"
                    End If
                End If
            End If
            ' When blnAllVersion is False (rdoVersion index 0), VERSIONFILE:0 is required. With
            ' index 1, no version clause is added.
            If blnAllVersion = False Then
                If strSearchQuery.ToString <> "" Then
                    If strSearchQuery.StartsWith("((") Or strSearchQuery.StartsWith("(+") Then
                        strSearchQuery = strSearchQuery.ToString + " AND" + " (VERSIONFILE:0)"
                    Else
                        strSearchQuery = "(" & strSearchQuery.ToString & ") AND" + " ((VERSIONFILE:0)"
                    End If
                Else
                    strSearchQuery = "+(VERSIONFILE:0)"
                End If
            End If
            ' Closes the group left open by the first wrapping filter. For example,
            ' "((FILENAME:abc)) AND ((OWNERID:u1) AND (VERSIONFILE:0)" gains its final ")".
            ' Queries starting with "(FIELD:" or "+(" were never wrapped and stay as they are.
            If strSearchQuery.StartsWith("((") Or strSearchQuery.StartsWith("(+") Then
                strSearchQuery = strSearchQuery + ")"
            End If
            Dim strtmp() As String
            ' When the socket is not connected, nothing is sent or listed and the method returns.
            If mySocket.IsSocketConnected(mySocket.clientsocket) = True Then


                ' The request is "SER5" + query + ">" + user ID + ">". SearchFiles then returns
                ' the reply as an array of record strings.
                mySocket.SendMessage(mySocket.clientsocket, "SER5" + strSearchQuery.ToString + ">" + strUserId.ToString + ">")
                Dim strValue() As String

                strValue = mySocket.SearchFiles()

                ' The loop stops at Length - 2, so the last array element is never read as a
                ' record, and an array of one or no elements adds no rows.
                For ilp = 0 To strValue.Length - 2
                    Dim taxRecRow As DataRow
                    ' This is checked before each record, so setting blnSearchThread stops the
                    ' listing partway. Rows already added stay in dtSearchTab.
                    If blnSearchThread = True Then
                        Exit For
                    End If
                    ' Fields by position: 0 name, 1 description, 2/3/4 created, modified and
                    ' accessed dates as yyyyMMdd, 5 path, 6 checked-out-by user, 7 size in bytes,
                    ' 8 ID, 9 a fraction shown as a percentage, 10 notes.
                    strtmp = strValue(ilp).Split(">")
                    ' Records for which FileFolderRight with RIGHT.LIST returns False for the ID
                    ' are skipped.
                    If FileFolderRight("", "", RIGHT.LIST, strtmp(8), Nothing) = True Then
                        ' When strSearchPath(0) is "Melranex", every path is accepted. Otherwise
                        ' the record path only has to contain strSearchPath(1) somewhere, not
                        ' start with it.
                        If strSearchPath(0).ToString = "Melranex" OrElse InStr(strtmp(5).ToString, strSearchPath(1).ToString) <> 0 Then
                            Dim boolAdvanceSearchvalue As Boolean
                            ' With chkProfileSearch checked, a record is kept only if
                            ' AdvanceSearchCheck returns True for its ID. Unchecked, every record
                            ' that reaches this point is kept.
                            If chkProfileSearch.Checked = True Then
                                If AdvanceSearchCheck(strtmp(8)) = True Then
                                    boolAdvanceSearchvalue = True
                                Else
                                    boolAdvanceSearchvalue = False
                                End If
                            ElseIf chkProfileSearch.Checked = False Then
                                boolAdvanceSearchvalue = True
                            End If
                            If boolAdvanceSearchvalue = True Then
                                taxRecRow = dtSearchTab.NewRow
                                taxRecRow.Item("Name") = strtmp(0)
                                Dim strDisplaysize As String
                                Dim dtdate As Date
                                ' The size is divided by 1024 and rounded by CInt, which rounds .5
                                ' to even. So 1536 bytes gives "2 KB", 2560 gives "2 KB", and 300
                                ' gives "0 KB", which is shown as "1 KB".
                                strDisplaysize = CInt((Val(strtmp(7)) / 1024)).ToString + " KB"
                                If strDisplaysize = "0 KB" Then
                                    taxRecRow.Item("Display Size") = "1 KB"
                                Else
                                    taxRecRow.Item("Display Size") = strDisplaysize
                                End If

                                ' A date is read as a four-digit year, a two-digit month, then the
                                ' rest as the day. A field too short for these substrings throws,
                                ' and the catch below ends the listing.
                                dtdate = New Date(CInt(strtmp(2).Substring(0, 4)), CInt(strtmp(2).Substring(4, 2)), CInt(strtmp(2).Substring(6)))
                                taxRecRow.Item("Created Date") = dtdate

                                ' Modified and accessed dates, checkout user and description are
                                ' filled only for 10-character IDs. Other rows leave those columns
                                ' unset.
                                If strtmp(8).Length = 10 Then
                                    Dim dtModdate, dtUsedate As Date
                                    dtModdate = New Date(CInt(strtmp(3).Substring(0, 4)), CInt(strtmp(3).Substring(4, 2)), CInt(strtmp(3).Substring(6)))
                                    taxRecRow.Item("Modified Date") = dtModdate
                                    dtUsedate = New Date(CInt(strtmp(4).Substring(0, 4)), CInt(strtmp(4).Substring(4, 2)), CInt(strtmp(4).Substring(6)))
                                    taxRecRow.Item("Accessed Date") = dtUsedate
                                    taxRecRow.Item("Check Out") = strtmp(6)
                                    taxRecRow.Item("Description") = strtmp(1)
                                End If

                                taxRecRow.Item("Path") = strtmp(5)
                                taxRecRow.Item("Version") = ""
                                taxRecRow.Item("Icon") = ""
                                ' IDs starting with "FD" get icon 0 and tag "b". All others get an
                                ' icon from GetIconIDX and tag "C".
                                If strtmp(8).Substring(0, 2) = "FD" Then
                                    taxRecRow.Item("Icon") = 0
                                Else
                                    Dim strVal, strext As String
                                    Dim intstatus As Integer
                                    strVal = strtmp(0)
                                    ' The extension keeps its dot and is taken from the last dot,
                                    ' so "a.b.pdf" gives ".pdf". A name with no dot is passed
                                    ' whole.
                                    If InStr(strVal, ".") Then
                                        strext = strVal.Substring(strVal.LastIndexOf("."))
                                    Else
                                        strext = strVal.ToString
                                    End If
                                    ' Status is 1 when the record is checked out by the current
                                    ' user, 2 when checked out by someone else, and 0 when field 6
                                    ' is empty.
                                    If strtmp(6) <> "" Then
                                        If strUserId = strtmp(6) Then
                                            intstatus = 1
                                        Else
                                            intstatus = 2
                                        End If
                                    Else
                                        intstatus = 0
                                    End If
                                    taxRecRow.Item("Icon") = GetIconIDX(strext, intstatus, False)
                                End If
                                ' Field 9 is multiplied by 100 and rounded, so 0.876 becomes
                                ' "88%".
                                taxRecRow.Item("Type") = (CInt((CDbl(strtmp(9)) * 100)) & "%")
                                ' Size stays unset when field 7 is empty, because CInt of "" would
                                ' throw.
                                If strtmp(7) <> "" Then
                                    taxRecRow.Item("Size") = CInt(strtmp(7))
                                End If
                                If strtmp(8).ToString.Substring(0, 2) = "FD" Then
                                    taxRecRow.Item("Tag") = "b"
                                Else
                                    taxRecRow.Item("Tag") = "C"
                                End If
                                taxRecRow.Item("ID") = strtmp(8)
                                taxRecRow.Item("thumbnail") = DBNull.Value
                                ' A record with fewer than eleven fields throws on this index,
                                ' which ends the listing through the catch.
                                If Not strtmp(10) Is Nothing Then
                                    taxRecRow.Item("Notes") = strtmp(10)
                                Else
                                    taxRecRow.Item("Notes") = ""
                                End If

                                dtSearchTab.Rows.Add(taxRecRow)
                                ' DoEvents lets the form repaint and process input after each row,
                                ' so the grid fills while the loop runs.
                                Application.DoEvents()

                            End If

                        End If
                    End If
                Next

            End If
            Exit Sub
        Catch ex As Exception
            ' Any failure ends the whole search at this point. Rows added before the failure
            ' remain in dtSearchTab.
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)

            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns False at once for IDs that start with "FD" or are 15 characters long. A path that
    ''' reaches the end without a Return yields the Boolean default, False. An exception also yields
    ''' False, after it is logged.
    ''' </summary>
    Private Function AdvanceSearchCheck(ByVal strObjID As String) As Boolean
        Try
            Dim AScriteria As String
            Dim JoinStr As String
            Dim tablecnt As Integer
            Dim TableKey As Integer
            TableKey = Asc("A")
            If strObjID.Substring(0, 2) = "FD" Or strObjID.Length = 15 Then
                Return False
            End If
            TableKey = Asc("A")
            If tablecnt >= 1 Then
                For i As Integer = 1 To tablecnt
                    If JoinStr Is Nothing Then
                        If i = 1 Then JoinStr = " Fileprofile " + Chr(TableKey)
                    Else
                        JoinStr = JoinStr + " join Fileprofile " + Chr(TableKey) + " on " + Chr(TableKey - 1) + ".Fileid = " + Chr(TableKey) + ".Fileid"
                    End If
                    TableKey = TableKey + 1
                Next
            End If
            If Not AScriteria Is Nothing Then
                If objDB.cmdExecuteScalar("select count(distinct(A.FileID)) from " & JoinStr & " where " & AScriteria & " AND A.FileID='" & strObjID.Replace("'", "''") & "'", False) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Under VB's comparison rules, a cleared (Nothing) edit value compares equal to "", so
    ''' clearing the lookup drops the owner filter. The search button then stays enabled only if
    ''' there is search text.
    ''' </summary>
    Private Sub lkupOwner_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupOwner.EditValueChanged
        Try
            If lkupOwner.EditValue = "" Then
                strOwnerID = ""
                If txtSearchText.Text.Trim <> "" Then
                    cmdSearch.Enabled = True
                Else
                    cmdSearch.Enabled = False
                End If
            Else
                ' The owner ID is column 1 of the looked-up row, not the key value itself. If no
                ' row matches, strOwnerID and the button keep their previous state.
                Dim rowView As DataRowView = lkupOwner.Properties.GetDataSourceRowByKeyValue(lkupOwner.EditValue)
                If rowView IsNot Nothing Then
                    strOwnerID = rowView(1).ToString
                    cmdSearch.Enabled = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Works like the owner lookup, but fills strCheckoutby, which SetSearchQuery turns into a
    ''' CHECKOUTBY clause.
    ''' </summary>
    Private Sub lkupCheckout_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupCheckout.EditValueChanged
        Try
            If lkupCheckout.EditValue = "" Then
                strCheckoutby = ""
                If txtSearchText.Text.Trim <> "" Then
                    cmdSearch.Enabled = True
                Else
                    cmdSearch.Enabled = False
                End If
            Else
                Dim rowView As DataRowView = lkupCheckout.Properties.GetDataSourceRowByKeyValue(lkupCheckout.EditValue)
                If rowView IsNot Nothing Then
                    strCheckoutby = rowView(1).ToString
                    cmdSearch.Enabled = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Maps the chosen date mode to the field name used in the date range. Any other text leaves
    ''' strDateCond unchanged.
    ''' </summary>
    Private Sub cmdDateMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDateMode.SelectedIndexChanged
        Try
            If cmdDateMode.Text = "Modified Date" Then
                strDateCond = "FILEMODIFIEDDATE"
            ElseIf cmdDateMode.Text = "Created Date" Then
                strDateCond = "FILECREATEDDATE"
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 makes SetSearchQuery require VERSIONFILE:0. Index 1 drops that clause. Other indices
    ''' leave blnAllVersion as it was.
    ''' </summary>
    Private Sub rdoVersion_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoVersion.SelectedIndexChanged
        Try
            If rdoVersion.SelectedIndex.ToString = "0" Then
                blnAllVersion = False
            ElseIf rdoVersion.SelectedIndex.ToString = "1" Then
                blnAllVersion = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnEdit_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.EditValueChanged
        Try
            ' strSearchPath must already be allocated. Index 0 holds the scope tested against
            ' "Melranex" in SetSearchQuery.
            strSearchPath(0) = btnEdit.Text.ToString
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Passes the event on to NewCabinetFolder, with True as the third argument.
    ''' </summary>
    Private Sub frmOV_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles frmOV.NewCabinetFolder
        Try
            NewCabinetFolder(blnIsFolder, strpath, True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Blocking the minus key keeps the size text free of "-". Otherwise "-5" padded to ten
    ''' characters would become "00000000-5" in the size range.
    ''' </summary>
    Private Sub spnSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles spnSize.KeyPress
        Try
            If CStr(e.KeyChar) = "-" Then
                e.Handled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub spnSize_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnSize.ValueChanged
        Try
            ' Negative values that arrive some other way are clamped to 0, so the padded size
            ' bound stays all digits.
            If spnSize.Value < 0 Then
                spnSize.Value = 0
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
