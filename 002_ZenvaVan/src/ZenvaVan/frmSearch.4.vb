Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports System.Math
Imports Microsoft.VisualBasic
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors.Repository
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Filtering
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds a full-text CONTAINS predicate from the search box and sends it over the socket as
    ''' "SER5" + predicate + "&gt;" + user id + "&gt;". It then reads the results from
    ''' mySocket.SearchFiles and returns a comma-separated list of ids. The function returns Nothing
    ''' when the socket is down, nothing matches, or an exception occurs before the result is
    ''' assigned.
    ''' </summary>
    Public Function SearchForOnlyContent() As String

        Dim strCtnt As String = ""
        Dim ctntquery As String
        Dim a As Integer
        Dim strsearch As String = ""

        Try
            Dim strsplit As String()
            Dim strsplitpart As String()
            Dim strArray As String()
            Dim strArrayS2 As String()
            strContectSearch = strContectSearch.Replace("%", "")
            ' The terms come from txtSearchText with every % removed, so LIKE wildcards do not
            ' reach the full-text predicate.
            strContectSearch = txtSearchText.Text.Replace("%", "")
            If mySocket.IsSocketConnected(mySocket.clientsocket) Then
                ' rdoOption 0 joins the words with Or, 1 joins them with AND, and 2 sends the
                ' whole text as one term. For example, "red car" in mode 0 gives
                ' CONTAINS('"*red*"')  Or CONTAINS('"*car*"'). Two spaces in a row create an empty
                ' word and a CONTAINS('"**"') term.
                If rdoOption.SelectedIndex = 0 Then
                    strsplit = strContectSearch.Split(New [Char]() {" "c})
                    For a = 0 To strsplit.Length - 1
                        If a = 0 Then
                            ctntquery = "CONTAINS('""*" & strsplit(a).ToString() & "*""') "
                        Else
                            ctntquery = ctntquery & " Or CONTAINS('""*" & strsplit(a).ToString & "*""')"
                        End If
                    Next
                ElseIf rdoOption.SelectedIndex = 1 Then
                    strsplit = strContectSearch.Split(New [Char]() {" "c})
                    For a = 0 To strsplit.Length - 1
                        If a = 0 Then
                            ctntquery = "CONTAINS('""*" & strsplit(a).ToString() & "*""') "
                        Else
                            ctntquery = ctntquery & " AND CONTAINS('""*" & strsplit(a).ToString & "*""')"
                        End If

                    Next
                ElseIf rdoOption.SelectedIndex = 2 Then
                    ctntquery = "CONTAINS('""*" & strContectSearch.ToString() & "*""') "
                End If

                ' The whole predicate is lower-cased, keywords included, so Or becomes or and
                ' CONTAINS becomes contains.
                strsearch = ctntquery.ToLower()
                'send the query string
                mySocket.SendMessage(mySocket.clientsocket, "SER5" & strsearch.ToString & ">" & strUserId.ToString & ">")


                strArray = mySocket.SearchFiles()
                If Not strArray Is Nothing Then
                    ' The loop stops at Length - 2, so the last element returned by SearchFiles is
                    ' not examined.
                    For i As Integer = 0 To strArray.Length - 2

                        ' blnSearchThread stops the loop early. Ids gathered before the stop are
                        ' still returned.
                        If blnSearchThread = True Then
                            Exit For
                        End If
                        ReDim strArrayS2(10)
                        ' Entries that begin with "wf", in any letter case, are skipped.
                        If Not strArray(i).ToLower.StartsWith("wf") Then
                            ' Each entry is split on '>'. Field 0 is checked against the search
                            ' path. The first ten characters of field 1 are kept as the id.
                            strsplitpart = strArray(i).Split(New [Char]() {">"c})
                            ' When the first search-path element equals the literal tested here,
                            ' every entry passes. Otherwise field 0 must contain strSearchPath(1),
                            ' compared case-sensitively.
                            If (strSearchPath(0).ToString() = "Docsvault" OrElse InStr(strsplitpart(0).ToString(), strSearchPath(1).ToString(), CompareMethod.Binary) <> 0) Then
                                ' Free search builds a bare list, for example A,B. Otherwise each
                                ' id is quoted as a SQL literal, for example 'A', 'B'.
                                If blnFreeSearch Then
                                    If strCtnt = "" Then
                                        strCtnt = strsplitpart(1).Substring(0, 10)
                                    Else
                                        strCtnt = strCtnt + "," + strsplitpart(1).Substring(0, 10)
                                    End If
                                Else
                                    If strCtnt = "" Then
                                        strCtnt = "'" + strsplitpart(1).Substring(0, 10) + "'"
                                    Else
                                        strCtnt = strCtnt + ", '" + strsplitpart(1).Substring(0, 10) + "'"
                                    End If
                                End If

                            End If
                        End If
                    Next

                    ' Free search adds a trailing comma, so ids A and B return "A,B,". An empty
                    ' list leaves the function result as Nothing.
                    If strCtnt <> "" Then
                        If blnFreeSearch Then
                            SearchForOnlyContent = strCtnt + ","
                        Else
                            SearchForOnlyContent = strCtnt
                        End If

                    End If

                End If

            End If

        Catch ex As Exception
            ' The exception is always written to the log and shown in a message box only when
            ' show_error is set. The function result stays at whatever was assigned before the
            ' failure.
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the caller's array in place from the Container row whose FILEID equals strArray(1),
    ''' skipping rows whose FILEDELETEFLAG is not 'N'. Optional date, size, owner and checkout
    ''' filters are joined with AND into contentids and appended to the query. If no row matches, or
    ''' an exception is logged, the array is left as it came in. strArray must hold at least two
    ''' elements on entry.
    ''' </summary>
    Private Sub FillStringArrayFromDB(ByRef strArray As String())
        Dim contentids As String
        Dim i As Integer
        Dim dt As DataTable


        contentids = ""

        Try
            ' The date filter applies only when cbkDate is ticked. strDateCond supplies the column
            ' name, and each bound is written as MM-dd-yyyy text with a fixed time of day.
            If cbkDate.Checked = True Then

                ' rdoDate 0 covers dtpFrom at 00:00:00 through dtpThrough at 23:59:59, so both end
                ' days are included whole.
                If rdoDate.SelectedIndex = 0 Then
                    contentids = "(" + strDateCond.ToString + " Between '" & Format(CDate(dtpFrom.EditValue), "MM-dd-yyyy 00:00:00") & "' AND '" & Format(CDate(dtpThrough.EditValue), "MM-dd-yyyy 23:59:59") & "')"
                End If

                ' This assignment replaces any range set just above. It applies when rdoDays is 0
                ' or spnDays is above zero. With spnDays = 7 the range runs from seven days before
                ' now at 00:00:00 to today at 23:59:59.
                If rdoDays.SelectedIndex = 0 Then
                    contentids = "(" + strDateCond.ToString + " Between '" & Format(DateAdd(DateInterval.Day, Convert.ToDouble(-spnDays.Value), Date.Now), "MM-dd-yyyy 00:00:00") & "' and '" & Format(Date.Now, "MM-dd-yyyy 23:59:59") & "')"
                ElseIf spnDays.Value > 0 Then
                    contentids = "(" + strDateCond.ToString + " Between '" & Format(DateAdd(DateInterval.Day, Convert.ToDouble(-spnDays.Value), Date.Now), "MM-dd-yyyy 00:00:00") & "' and '" & Format(Date.Now, "MM-dd-yyyy 23:59:59") & "')"
                End If
            End If

            ' spnSize is multiplied by 1024 before it is compared with FILESIZE. Val turns
            ' non-numeric text into 0, so "5" becomes FILESIZE >=5120 and "abc" becomes FILESIZE
            ' >=0. Any cmbSize text other than the two literals adds no size condition.
            If cbkSize.Checked Then
                If cmbSize.Text = "At Least" Then
                    If contentids.ToString() <> "" Then
                        contentids = contentids.ToString + " AND (FILESIZE >=" & (Val(spnSize.Text) * 1024) & ")"
                    Else
                        contentids = "(FILESIZE >=" & (Val(spnSize.Text) * 1024) & ")"
                    End If
                Else
                    If cmbSize.Text = "At Most" Then
                        If contentids.ToString() <> "" Then
                            contentids = contentids.ToString + " AND (FILESIZE <=" & (Val(spnSize.Text) * 1024) & ")"
                        Else
                            contentids = "(FILESIZE <=" & (Val(spnSize.Text) * 1024) & ")"
                        End If
                    End If
                End If
            End If

            ' The owner and checkout filters are trimmed and quote-escaped, then added after any
            ' date or size condition. A filter is skipped when its source string is empty.
            If strOwnerID.ToString() <> "" Then
                If contentids = "" Then
                    contentids = "(OWNERID ='" & SqlLiteralText(strOwnerID.ToString().Trim()) & "')"
                Else
                    contentids = contentids + " AND (OWNERID ='" + SqlLiteralText(strOwnerID.ToString().Trim()) + "')"
                End If

            End If
            If strCheckoutby.ToString() <> "" Then
                If contentids = "" Then
                    contentids = "(CHECKOUTBY ='" & SqlLiteralText(strCheckoutby.ToString().Trim()) & "')"
                Else
                    contentids = contentids + " AND (CHECKOUTBY ='" + SqlLiteralText(strCheckoutby.ToString().Trim()) + "')"
                End If

            End If
            ' With no filters, only the file id and the 'N' delete flag limit the rows. Otherwise
            ' contentids is appended after a final AND.
            If contentids = "" Then
                dt = objDB.cmdDataTable("Select * from Container where Fileid ='" & SqlLiteralText(strArray(1)) & "' AND FILEDELETEFLAG ='N'")
            Else
                dt = objDB.cmdDataTable("Select * from Container where Fileid ='" & SqlLiteralText(strArray(1)) & "' AND FILEDELETEFLAG ='N' AND " & contentids)
            End If

            ' For each row, the old values are first moved to higher slots, then the low slots are
            ' refilled. Final layout: 0 FileName, 1 FileDesc, 2–4 created/modified/accessed dates
            ' as yyyyMMdd, 5 old slot 0, 6 checkout user or "", 7 size or 0, 8 old slot 1 (the
            ' file id), 9 old slot 2, 10 "".
            For i = 0 To dt.Rows.Count - 1
                ' ReDim Preserve grows the array to eleven slots (0 to 10) and keeps the existing
                ' values. Slots 0–2 must still hold the caller's values when they are copied
                ' upward on the following lines.
                ReDim Preserve strArray(10)
                strArray(9) = strArray(2)
                strArray(2) = Format(dt.Rows(i)("FILECREATEDDATE"), "yyyyMMdd")
                strArray(3) = Format(dt.Rows(i)("FILEMODIFIEDDATE"), "yyyyMMdd")
                strArray(4) = Format(dt.Rows(i)("FILEACCESSEDDATE"), "yyyyMMdd")
                strArray(5) = strArray(0)
                strArray(0) = dt.Rows(i)("FileName")
                ' A NULL CHECKOUTBY becomes an empty string and a NULL FILESIZE becomes 0, so
                ' slots 6 and 7 are always filled.
                If IsDBNull(dt.Rows(i)("CHECKOUTBY")) Then
                    strArray(6) = ""
                Else
                    strArray(6) = dt.Rows(i)("CHECKOUTBY")
                End If

                If Not IsDBNull(dt.Rows(i)("FILESIZE")) Then
                    strArray(7) = dt.Rows(i)("FILESIZE")
                Else
                    strArray(7) = 0
                End If

                ' Slot 1 is copied to slot 8 before it is overwritten with FileDesc. Reversing
                ' these two lines would lose the file id.
                strArray(8) = strArray(1)
                strArray(10) = ""
                strArray(1) = dt.Rows(i)("FileDesc")
            Next
            dt.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value stays inside a SQL string literal; for example, it's
    ''' becomes it''s. A Nothing input yields an empty string instead of an exception.
    ''' </summary>
    Private Shared Function SqlLiteralText(ByVal value As String) As String
        If value Is Nothing Then
            Return ""
        End If
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Exits at once while blnSearchThread is set. Otherwise it chooses file and folder query
    ''' templates, turns the search box into a LIKE pattern in strSearchQuery and copies it to
    ''' strContectSearch. It then calls CheckConditionAndSetQueryFromDB with that pattern and runs
    ''' DosearchFromDB once or twice. Errors are logged and shown only when show_error is set.
    ''' </summary>
    Public Sub SetSearchQueryFromDB()

        Dim strsplit As String()
        Dim i As Int16
        Dim j As Int16
        Try
            If blnSearchThread Then
                Exit Sub
            End If

            ' The {0} to {3} markers are left in the templates for later filling. FLAGIMAGEID is 0
            ' when an item has more than one flag assignment, otherwise the highest image id of
            ' its flags. For example, two flags give 0 and one flag gives that flag's image id.
            If blnIsAdmin Then
                strfilequeryformat = "Select F.FILEID,F.FILENAME,F.FILEDESC,F.FILECREATEDDATE,F.FILEACCESSEDDATE,F.FILEMODIFIEDDATE, F.SECURITYID,F.AUDITID,F.FILESIZE,F.OWNERID,F.CHECKOUTBY,CASE WHEN F.CHECKOUTBY IS NULL THEN '' ELSE U.USERNAME END OUTBY,F.NOTES,F.LINKTO,F.VERSIONS,F.PAGECOUNT," & vbTab & "case when count(fa.flagid) > 1then 0 else  MAX(FM.FLAGIMAGEID)end as FLAGIMAGEID, FM.FLGNAME,SE.SECTIONNAME,F.SECTIONID,F.VERSIONNOTE,U.USERNAME {0}from container F LEFT OUTER JOIN USERMASTER U ON (F.CHECKOUTBY=U.USERID OR F.OWNERID=U.USERID) LEFT OUTER JOIN FLAGASSIGN FA ON FA.FILEID=F.FILEID LEFT OUTER JOIN FLAGMASTER FM ON FM.FLAGID=FA.FLAGID LEFT OUTER JOIN SECTION SE ON F.SECTIONID=SE.SECTIONID {1} where FILEDELETEFLAG <>'Y' {2} GROUP BY F.FILEID,U.USERNAME,F.FILEDESC,F.FILENAME, F.FILESIZE,F.FILEACCESSEDDATE,F.FILEMODIFIEDDATE, F.FILECREATEDDATE,F.OWNERID,F.CHECKOUTBY, F.THUMBNAIL,F.NOTES,F.LINKTO,F.VERSIONS, F.PAGECOUNT,F.SECURITYID,F.AUDITID,SE.SECTIONNAME,F.SECTIONID, F.VERSIONNOTE, U.USERNAME, FM.FLGNAME {3} order by upper(F.FILENAME)"
                strfldrqueryformat = "SELECT F.FOLDERID, F.FOLDERHEADER, F.FOLDERNAME, F.FOLDERCREATEDATE, F.FOLDERDESC, F.FOLDERMODIFIEDDATE, F.FOLDERACCESSEDDATE, F.OWNERID,F.SECURITYID,F.AUDITID,F.CHECKOUTBY,CASE WHEN F.CHECKOUTBY IS NULL THEN '' ELSE U.USERNAME END OUTBY,F.ICONID ,case when count(fa.flagid) > 1 then 0 else  MAX(FM.FLAGIMAGEID) end as FLAGIMAGEID, FM.FLGNAME, SE.SECTIONNAME,F.SECTIONID,U.USERNAME,F.NOTES {0} from FOLDERSTRUCTURE F LEFT OUTER JOIN USERMASTER U ON (F.CHECKOUTBY=U.USERID OR F.OWNERID=U.USERID) LEFT OUTER JOIN FLAGASSIGN FA ON FA.FOLDERID=F.FOLDERID LEFT OUTER JOIN FLAGMASTER FM ON FM.FLAGID=FA.FLAGID LEFT OUTER JOIN SECTION SE ON F.SECTIONID=SE.SECTIONID {1} where FOLDERDELETEFLAG <>'Y' {2} GROUP BY F.FOLDERID,U.USERNAME,F.FOLDERDESC,F.FOLDERNAME,F.FOLDERACCESSEDDATE,F.FOLDERMODIFIEDDATE, F.FOLDERCREATEDATE,F.OWNERID,F.CHECKOUTBY,F.NOTES,F.SECURITYID,F.AUDITID,SE.SECTIONNAME,F.SECTIONID, U.USERNAME, F.FOLDERHEADER, F.ICONID, F.NOTES , FM.FLGNAME{3} order by upper(F.FOLDERNAME)"
            Else
                ' Templates for non-admin users add a clause. It keeps items the user owns, or
                ' items where SECURITYTEMPLATE has 'Y' as the first URIGHTS character, granted
                ' either directly to the user or to a group listed for the user in usergroup.
                strfilequeryformat = "Select F.fileid,F.FILENAME,F.FILEDESC,F.FILECREATEDDATE,F.FILEACCESSEDDATE,F.FILEMODIFIEDDATE, F.SECURITYID,F.AUDITID,F.FILESIZE,F.OWNERID,F.CHECKOUTBY,CASE WHEN F.CHECKOUTBY IS NULL THEN '' ELSE U.USERNAME END OUTBY, F.NOTES,F.LINKTO,F.VERSIONS,F.PAGECOUNT,case when count(fa.flagid) > 1 then 0 else  MAX(FM.FLAGIMAGEID) end as FLAGIMAGEID, FM.FLGNAME,SE.SECTIONNAME,F.SECTIONID,F.VERSIONNOTE,U.USERNAME {0} from container F LEFT OUTER JOIN USERMASTER U ON (F.CHECKOUTBY=U.USERID OR F.OWNERID=U.USERID) LEFT OUTER JOIN FLAGASSIGN FA ON FA.FILEID=F.FILEID LEFT OUTER JOIN FLAGMASTER FM ON FM.FLAGID=FA.FLAGID LEFT OUTER JOIN SECTION SE ON F.SECTIONID=SE.SECTIONID {1} where filedeleteflag <>'Y' {2} AND (F.OWNERID='" & strUserId & "' OR 1=(Select  DISTINCT case cast((select count(*) from SECURITYTEMPLATE where SECURITYID=F.SECURITYID and userid=@uid and substring(userid,1, 2)='UR')as int) when 0 then (select DISTINCT 1 from SECURITYTEMPLATE where SUBSTRING(URIGHTS,1,1)='Y' AND SECURITYID=F.SECURITYID and userid in (select groupid from usergroup where userid='" & strUserId & "')) else (select DISTINCT 1 from SECURITYTEMPLATE where SUBSTRING(URIGHTS,1,1)='Y' AND SECURITYID=F.SECURITYID and userid='" & strUserId & "' end from SECURITYTEMPLATE where SECURITYID=F.SECURITYID)) GROUP BY F.fileid,U.USERNAME,F.FILEDESC,F.FILENAME, F.FILESIZE,F.FILEACCESSEDDATE,F.FILEMODIFIEDDATE, F.FILECREATEDDATE,F.OWNERID,F.CHECKOUTBY, F.THUMBNAIL,F.NOTES,F.LINKTO,F.VERSIONS, F.PAGECOUNT,F.SECURITYID,F.AUDITID,SE.SECTIONNAME,F.SECTIONID, F.VERSIONNOTE, U.USERNAME , FM.FLGNAME{3} order by upper(F.FILENAME) "
                strfldrqueryformat = "SELECT F.FOLDERID, F.FOLDERHEADER, F.FOLDERNAME, F.FOLDERCREATEDATE, F.FOLDERDESC, F.FOLDERMODIFIEDDATE, F.FOLDERACCESSEDDATE, F.OWNERID,F.SECURITYID,F.AUDITID,F.CHECKOUTBY,CASE WHEN F.CHECKOUTBY IS NULL THEN '' ELSE U.USERNAME END OUTBY,F.ICONID ,case when count(fa.flagid) > 1 then 0 else  MAX(FM.FLAGIMAGEID) end as FLAGIMAGEID, FM.FLGNAME,SE.SECTIONNAME,F.SECTIONID,U.USERNAME,F.NOTES  {0} from FOLDERSTRUCTURE F LEFT OUTER JOIN USERMASTER U ON (F.CHECKOUTBY=U.USERID OR F.OWNERID=U.USERID) LEFT OUTER JOIN FLAGASSIGN FA ON FA.FOLDERID=F.FOLDERID LEFT OUTER JOIN FLAGMASTER FM ON FM.FLAGID=FA.FLAGID LEFT OUTER JOIN SECTION SE ON F.SECTIONID=SE.SECTIONID  {1}  where FOLDERDELETEFLAG <>'Y' {2} AND (F.OWNERID='" & strUserId & "' OR 1=(Select  DISTINCT case cast((select count(*) from SECURITYTEMPLATE whereSECURITYID=F.SECURITYID and userid='" & strUserId & "' and substring(userid,1, 2)='UR')as int) when 0 then (select DISTINCT 1 from SECURITYTEMPLATE  where SUBSTRING(URIGHTS,1,1)='Y' AND SECURITYID=F.SECURITYID and userid in (select groupid from usergroup where userid='" & strUserId & "'))else" & vbTab & "(select DISTINCT 1 from SECURITYTEMPLATE where SUBSTRING(URIGHTS,1,1)='Y' AND SECURITYID=F.SECURITYID and userid='" & strUserId & "' end from SECURITYTEMPLATE where SECURITYID=F.SECURITYID)) GROUP BY F.FOLDERID,U.USERNAME,F.FOLDERDESC,F.FOLDERNAME, F.FOLDERACCESSEDDATE,F.FOLDERMODIFIEDDATE,F.FOLDERCREATEDATE,F.OWNERID,F.CHECKOUTBY, F.NOTES,F.SECURITYID,F.AUDITID,SE.SECTIONNAME,F.SECTIONID,U.USERNAME, F.FOLDERHEADER, F.ICONID, F.NOTES , FM.FLGNAME{3} order by upper(F.FOLDERNAME) "
            End If

            If txtSearchText.Text.Trim() <> "" Then
                ' The text is upper-cased and trimmed, then split on single spaces into words.
                strsplit = UCase(txtSearchText.Text).Trim().Split(New [Char]() {" "c})
                ' strSearchQuery is only appended to in modes 0 and 1, so it must be empty on
                ' entry for the first word to start a fresh pattern. A non-empty value on entry
                ' makes each word, including the first, join with its connector.
                Select Case rdoOption.SelectedIndex
                    Case 0
                        ' Mode 0 joins terms with " Or ". A word of * or *.* becomes % when first.
                        ' A leading * means ends-with, with no trailing %. A plain word is wrapped
                        ' in %. Inner stars become % and one % is appended. Example: "report *.pdf
                        ' re*p" gives %REPORT% Or %.PDF Or RE%P%.
                        For i = 0 To strsplit.Length - 1
                            If strsplit(i).ToString = "*.*" Or strsplit(i).ToString = "*" Then
                                If strSearchQuery = "" Then
                                    strSearchQuery = "%"
                                Else
                                    strSearchQuery = strSearchQuery + " Or %" + strsplit(i) + "%"
                                End If
                            Else
                                If strsplit(i) <> "" AndAlso strsplit(i).Substring(0, 1) = "*" Then
                                    If strSearchQuery = "" Then
                                        strSearchQuery = "%" + strsplit(i).Substring(1)
                                    Else
                                        strSearchQuery = strSearchQuery + " Or %" + strsplit(i).Substring(1)
                                    End If
                                Else
                                    If strSearchQuery = "" Then
                                        If InStr(strsplit(i), "*") = 0 Then
                                            strSearchQuery = "%" + strsplit(i) + "%"
                                        Else
                                            strSearchQuery = Replace(strsplit(i), "*", "%") + "%"
                                        End If
                                    Else
                                        If InStr(strsplit(i), "*") = 0 Then
                                            strSearchQuery = strSearchQuery + " Or %" + strsplit(i) + "%"
                                        Else
                                            strSearchQuery = strSearchQuery + " Or " + Replace(strsplit(i), "*", "%") + "%"
                                        End If

                                    End If

                                End If
                            End If
                        Next
                    Case 1
                        ' Mode 1 follows mode 0 but joins with " And ". Words with an inner star
                        ' keep the star as it is, so RE*P becomes %RE*P%.
                        For j = 0 To strsplit.Length - 1
                            If strsplit(j).ToString = "*.*" Or strsplit(j).ToString = "*" Then
                                If strSearchQuery = "" Then
                                    strSearchQuery = "%"
                                Else
                                    strSearchQuery = strSearchQuery + " And %" + strsplit(j) + "%"
                                End If
                            Else
                                If strsplit(j).Substring(0, 1) = "*" Then
                                    If strSearchQuery = "" Then
                                        strSearchQuery = "%" + strsplit(j).Substring(1)
                                    Else
                                        strSearchQuery = strSearchQuery + " And %" + strsplit(j).Substring(1)
                                    End If
                                Else
                                    If strSearchQuery = "" Then
                                        strSearchQuery = "%" + strsplit(j) + "%"
                                    Else
                                        strSearchQuery = strSearchQuery + " And %" + strsplit(j) + "%"
                                    End If
                                End If
                            End If
                        Next
                    ' Mode 2 treats the raw box text as one phrase, untrimmed and not upper-cased.
                    ' In free search, stars become % with nothing added. Otherwise the whole text
                    ' is wrapped in %, so "annual plan" becomes %annual plan%.
                    Case 2
                        If blnFreeSearch Then
                            If InStr(txtSearchText.Text, "*") <> 0 Then
                                strSearchQuery = Replace(txtSearchText.Text, "*", "%")
                            Else
                                strSearchQuery = txtSearchText.Text
                            End If
                        Else
                            strSearchQuery = "%" + txtSearchText.Text + "%"
                        End If
                End Select
                ' In every mode, ? becomes _, the single-character LIKE wildcard. For example,
                ' DOC?1 becomes DOC_1.
                strSearchQuery = Replace(strSearchQuery, "?", "_")
            Else
                strSearchQuery = ""

            End If
            strContectSearch = strSearchQuery ' files matching with content index databases 
            CheckConditionAndSetQueryFromDB(strSearchQuery)
            ' cmbsearchfor 0 runs DosearchFromDB(2) and then DosearchFromDB(1). Index 1 runs only
            ' 1, and index 2 runs only 2. In free search, only DosearchFromDB(1) runs, whatever is
            ' selected.
            If blnFreeSearch = False Then
                If cmbsearchfor.SelectedIndex = 0 Then

                    DosearchFromDB(2)
                    DosearchFromDB(1)

                ElseIf cmbsearchfor.SelectedIndex = 1 Then

                    DosearchFromDB(1)
                ElseIf cmbsearchfor.SelectedIndex = 2 Then
                    DosearchFromDB(2)
                End If

            Else
                DosearchFromDB(1)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
        End Try

    End Sub

End Class
End Namespace
