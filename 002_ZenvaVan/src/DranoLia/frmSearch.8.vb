Imports FirebirdSql.Data.FirebirdClient
Imports System.IO
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.ComboBoxEdit
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils

Namespace DranoLia
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Parses the cell's text with the invariant culture and NumberStyles.Float, which allows
    ''' surrounding spaces, a leading sign, a decimal point and an exponent, and returns the decimal
    ''' printed invariantly so the SQL literal always uses a period. For example, "-3.75" gives
    ''' "-3.75" whatever the UI culture is. "3,75" throws FormatException because thousands
    ''' separators are not allowed, and the exception reaches the Catch in AdvanceSearchModified.
    ''' </summary>
    Private Function FormatNumericLiteral(ByVal value As Object) As String
        Return Decimal.Parse(Convert.ToString(value), System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function


    ''' <summary>
    ''' Builds a property-profile search from the rows of gvProfileSearch, finds the matching
    ''' FileIDs in self-joined FileProfile aliases, then loads the matching CONTAINER rows and
    ''' appends one display row per file to dtSearchTab. The value of rdoCondition.SelectedIndex
    ''' chooses between a batched mode (index 1) and a one-query-per-file mode (any other index).
    ''' strSearchText, cbkFlag and strSearchPath narrow or widen what is loaded.
    ''' </summary>
    Private Sub AdvanceSearchModified()

        ' Holds the character code of the current table alias: 65 is "A", so the first used
        ' criteria row writes conditions on alias A, the next on B, and so on.
        Dim intCriteriaRow As Integer
        ' Starts at 1 and rises once per used criteria row, so it ends one above the number of
        ' conditions. The join loop below runs from 1 to this value, so two conditions produce
        ' three joined aliases, A, B and C.
        Dim np_i As Integer

        Try

            Dim strJoin As String
            np_i = 1
            Dim intPropCounter As Short

            ' Stays Nothing until the first condition is built. Later code uses that state to tell
            ' "no criteria entered" from "criteria entered", so a condition must never be
            ' initialised to an empty string.
            Dim strResultOptCond As String

            ' Counts the FileIDs collected in the current batch for the index-1 mode. It is reset
            ' to 0 after each batch query.
            Dim intLikevalue As Integer
            Dim strLikeValue As String
            Dim counter As Integer
            Dim intRow As Integer
            Dim intSearchRow As Integer
            Dim intResultRow As Integer
            Dim intContainerRow As Integer
            Dim drow As DataRow
            Dim Ext As String
            'Variable will hold the color of the File ID
            Dim intcolor As Integer

            Dim IconExt As String

            Dim strDate As String

            Dim strDispSize As String

            ' Aliases are rebuilt from "A" on every call, so the WHERE text and the FROM text
            ' built later always agree on letters.
            intCriteriaRow = 65
            ' A set blnSearchThread flag abandons the search. The same check repeats inside the
            ' result loops, so rows already added to dtSearchTab stay when the search stops
            ' partway.
            If blnSearchThread = True Then
                Exit Sub
            End If

            ' Each grid row is one criterion. A row contributes only when both its Criteria and
            ' PropertyValue cells are non-empty; other rows consume no alias letter.
            For intRow = 0 To gvProfileSearch.RowCount - 1

                If gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("Criteria")).ToString <> "" Then

                    If gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyValue")) <> "" Then

                        ' "Is" gives an exact match. Single quotes in the value are doubled so the
                        ' literal stays closed, for example O'Neil becomes 'O''Neil'. Every clause
                        ' also pins the alias to the row's PropertyID and ProfileID.
                        If gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("Criteria")).ToString = "Is" And gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyValue")) <> "" Then

                            ' The first clause has no connector. Each later clause is prefixed
                            ' with the text of its own row's Condition cell, so the first row's
                            ' Condition is never used.
                            If strResultOptCond Is Nothing Then
                                strResultOptCond = " (" & Chr(intCriteriaRow) & ".PROPERTYID ='" & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyID")) & "' AND " & Chr(intCriteriaRow) & ".PROPERTYVALUE = '" & Replace(gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyValue")), "'", "''") & "'" & " AND " & Chr(intCriteriaRow) & ".PROFILEID = '" & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("ProfileID")) & "')"
                            Else
                                strResultOptCond = strResultOptCond & " " & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("Condition")) & " (" & Chr(intCriteriaRow) & ".PROPERTYID ='" & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyID")) & "' AND " & Chr(intCriteriaRow) & ".PROPERTYVALUE = '" & Replace(gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyValue")), "'", "''") & "'" & " AND " & Chr(intCriteriaRow) & ".PROFILEID = '" & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("ProfileID")) & "')"

                            End If

                        ElseIf gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("Criteria")).ToString = "Like" And gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyValue")) <> "" Then

                            ' "Like" wraps the value in % on both sides, so "inv" matches any
                            ' property value containing "inv", for example '%inv%'.
                            If strResultOptCond Is Nothing Then
                                strResultOptCond = " (" & Chr(intCriteriaRow) & ".PROPERTYID ='" & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyID")) & "' AND " & Chr(intCriteriaRow) & ".PROPERTYVALUE Like '%" & Replace(gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyValue")), "'", "''") & "%'" & " AND " & Chr(intCriteriaRow) & ".PROFILEID = '" & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("ProfileID")) & "')"
                            Else
                                strResultOptCond = strResultOptCond & " " & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("Condition")) & " (" & Chr(intCriteriaRow) & ".PROPERTYID ='" & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyID")) & "' AND " & Chr(intCriteriaRow) & ".PROPERTYVALUE Like '%" & Replace(gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyValue")), "'", "''") & "%'" & " AND " & Chr(intCriteriaRow) & ".PROFILEID = '" & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("ProfileID")) & "')"
                            End If

                        ElseIf gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyValue")) <> "" Then


                            ' Any other Criteria text is spliced verbatim as a comparison operator
                            ' between the cast property value and the literal. For example,
                            ' Criteria ">" with value "10" yields CAST(A.PROPERTYVALUE AS NUMERIC)
                            ' > 10. The PROPERTYVALUE <> '' test excludes empty strings alongside
                            ' the cast.
                            If Not IsDate(gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyValue"))) Then
                                If strResultOptCond Is Nothing Then
                                    strResultOptCond = " (" & Chr(intCriteriaRow) & ".PROPERTYID ='" & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyID")) & "' AND " & Chr(intCriteriaRow) & ".PROPERTYVALUE <>'' AND " & " CAST(" & Chr(intCriteriaRow) & ".PROPERTYVALUE AS NUMERIC)" & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("Criteria")) & " " & FormatNumericLiteral(gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyValue"))) & " " & " AND " & Chr(intCriteriaRow) & ".PROFILEID = '" & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("ProfileID")) & "')"
                                Else
                                    strResultOptCond = strResultOptCond & " " & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("Condition")) & " (" & Chr(intCriteriaRow) & ".PROPERTYID ='" & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyID")) & "' AND " & Chr(intCriteriaRow) & ".PROPERTYVALUE <> '' AND " & " CAST(" & Chr(intCriteriaRow) & ".PROPERTYVALUE AS NUMERIC) " & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("Criteria")) & " " & FormatNumericLiteral(gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyValue"))) & " " & " AND " & Chr(intCriteriaRow) & ".PROFILEID = '" & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("ProfileID")) & "')"

                                End If

                            Else

                                ' Values that IsDate accepts are parsed with CDate, which uses the
                                ' current culture. They are then rewritten as a quoted MM/DD/YYYY
                                ' literal and compared with the property value cast to DATE.
                                Dim objDate As New System.DateTime
                                objDate = CDate(gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyValue")))

                                Dim dateMonth As String
                                Dim dateDay As String
                                Dim dateYear As String
                                dateMonth = objDate.Month.ToString
                                dateYear = objDate.Year.ToString
                                dateDay = objDate.Day.ToString

                                ' Month and day are zero-padded to two digits, so month 3 and day
                                ' 7 produce "03/07/" followed by the four-digit year.
                                If objDate.Month < 10 Then
                                    dateMonth = "0" & objDate.Month
                                End If

                                If objDate.Day < 10 Then
                                    dateDay = "0" & objDate.Day
                                End If

                                strDate = dateMonth & "/" & dateDay & "/" & dateYear

                                If strResultOptCond Is Nothing Then
                                    strResultOptCond = " (" & Chr(intCriteriaRow) & ".PROPERTYID ='" & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyID")) & "' AND " & Chr(intCriteriaRow) & ".PROPERTYVALUE <>'' AND " & " CAST(" & Chr(intCriteriaRow) & ".PROPERTYVALUE AS DATE)" & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("Criteria")) & " " & "'" & strDate & "'" & " AND " & Chr(intCriteriaRow) & ".PROFILEID = '" & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("ProfileID")) & "')"
                                Else
                                    strResultOptCond = strResultOptCond & " " & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("Condition")) & " (" & Chr(intCriteriaRow) & ".PROPERTYID ='" & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("PropertyID")) & "' AND " & Chr(intCriteriaRow) & ".PROPERTYVALUE <> '' AND " & " CAST(" & Chr(intCriteriaRow) & ".PROPERTYVALUE AS DATE) " & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("Criteria")) & " " & "'" & strDate & "'" & " AND " & Chr(intCriteriaRow) & ".PROFILEID = '" & gvProfileSearch.GetRowCellValue(intRow, gvProfileSearch.Columns("ProfileID")) & "')"

                                End If
                            End If

                        End If
                        ' The alias letter and the alias counter advance only for rows that
                        ' produced a clause, which keeps alias letters contiguous: A, B, C, with
                        ' no gaps.
                        intCriteriaRow = intCriteriaRow + 1
                        np_i = np_i + 1
                    End If
                End If
            Next

            ' Resets to "A" so the FROM list reuses exactly the letters the conditions were
            ' written against.
            intCriteriaRow = 65
            If np_i >= 1 Then
                ' The first alias is written bare, and each later alias is joined to the one
                ' before it on Fileid, chaining all of them to the same file. With two conditions
                ' the FROM text is " Fileprofile A join Fileprofile B on A.Fileid = B.Fileid join
                ' Fileprofile C on B.Fileid = C.Fileid".
                For intPropCounter = 1 To np_i
                    If strJoin Is Nothing Then
                        ' strJoin is Nothing only on the first pass, when the counter is 1, so
                        ' this test always holds when it is reached.
                        If intPropCounter = 1 Then
                            strJoin = " Fileprofile " & Chr(intCriteriaRow)
                        End If
                    Else
                        strJoin = strJoin & " join Fileprofile " & Chr(intCriteriaRow) & " on " & Chr(intCriteriaRow - 1) & ".Fileid = " & Chr(intCriteriaRow) & ".Fileid"
                    End If
                    intCriteriaRow = intCriteriaRow + 1
                Next
            End If
            Dim dsResultDataset As New DataSet

            ' With no conditions, every FileID in FileProfile is fetched. The block below runs
            ' only when a condition exists, so in that case no rows are added to dtSearchTab.
            If strResultOptCond Is Nothing Then
                dsResultDataset = objDB.cmdDataset("Select distinct(FileID) from FileProfile")
            Else
                ' Only A.FileID is selected. The join chain makes every alias refer to the same
                ' file, and DISTINCT collapses repeats caused by multiple matching property rows.
                dsResultDataset = objDB.cmdDataset("select distinct(A.FileID) from " & strJoin & " where " & strResultOptCond)
            End If

            ' Is and = have equal precedence and bind left to right, so this reads as
            ' "(strResultOptCond Is Nothing) = False", meaning at least one condition was built.
            If strResultOptCond Is Nothing = False Then
                Dim dsSearchContainer As New DataSet
                ' Index 1 groups the matched FileIDs into OR lists of at most 100 and runs one
                ' CONTAINER query per group instead of one per file.
                If rdoCondition.SelectedIndex = 1 Then
                    For counter = 0 To dsResultDataset.Tables(0).Rows.Count - 1
                        If blnSearchThread = True Then
                            Exit Sub
                        End If
                        ' The ID is added before the flush test, so a flush happens every 100 IDs
                        ' and once more at the last row. For example, 250 IDs produce batches of
                        ' 100, 100 and 50, which means three queries.
                        If intLikevalue < 100 Then
                            ' A new OR list starts at the first row or right after a flush, when
                            ' the counter has been reset to 0.
                            If counter = 0 Or intLikevalue = 0 Then
                                strLikeValue = "CONTAINER.FileID='" & dsResultDataset.Tables(0).Rows(counter)("FileID") & "'"
                            Else
                                strLikeValue = strLikeValue & " OR " & "CONTAINER.FileID='" & dsResultDataset.Tables(0).Rows(counter)("FileID") & "'"
                            End If
                            intLikevalue = intLikevalue + 1
                        End If
                        If intLikevalue = 100 Or counter = dsResultDataset.Tables(0).Rows.Count - 1 Then
                            ' When free text is present, the first batch (counter below 100)
                            ' returns rows matching the text OR in the batch. Later batches return
                            ' batch rows that are NOT IN the text matches, so text-matching files
                            ' fetched by the first query are not fetched again.
                            If strSearchText.Trim() <> "" Then
                                Dim strTextCond As String
                                If counter < 100 Then
                                    strTextCond = "(" & strSearchText & " Or " & "(" & strLikeValue & "))"
                                Else
                                    strTextCond = "(" & strLikeValue & ") and CONTAINER.FileID not in (select FileID from container where " & strSearchText & ")"
                                End If
                                ' With cbkFlag checked, the query inner-joins FLAGASSIGN and
                                ' FLAGMASTER. Only flagged files come back, together with the
                                ' FLGNAME and FLAGIMAGEID columns used further down. A file with
                                ' several flag assignments yields one row per assignment.
                                If Not (cbkFlag.Checked) Then
                                    ' The results are passed into dsSearchContainer under the
                                    ' table name "Container". The display loop below reads that
                                    ' dataset's first table only after all batches have run.
                                    objDB.cmdDataset("Select * from container where " & strTextCond & " and FILEDELETEFLAG <> 'Y' Order by Filename", dsSearchContainer, "Container")
                                Else
                                    objDB.cmdDataset("SELECT CONTAINER.*, FLAGMASTER.FLGNAME, FLAGMASTER.FLAGIMAGEID " & _
                                                     " FROM CONTAINER INNER JOIN (FLAGMASTER INNER JOIN FLAGASSIGN ON FLAGMASTER.FLAGID = FLAGASSIGN.FLAGID) ON CONTAINER.FILEID = FLAGASSIGN.FILEID " & _
                                                     " WHERE " & strTextCond & " and FILEDELETEFLAG <> 'Y' Order by Filename", dsSearchContainer, "Container")
                                End If
                            Else
                                objDB.cmdDataset("Select * from container where " & "(" & strLikeValue & ") and FILEDELETEFLAG <> 'Y' Order by Filename", dsSearchContainer, "Container")
                            End If
                            objDB.MemoryRefresh()
                            ' Resetting the counter makes the next ID start a fresh OR list.
                            intLikevalue = 0
                        End If
                    Next
                    ' When no FileIDs matched, no batch query ran and the dataset has no table.
                    ' Adding an empty table lets the Tables(0) loop below run zero times instead
                    ' of failing.
                    If dsSearchContainer.Tables.Count = 0 Then dsSearchContainer.Tables.Add("Container")
                    For intSearchRow = 0 To dsSearchContainer.Tables(0).Rows.Count - 1
                        Dim strPath As String
                        Dim arrSplit() As String
                        'Get the path for the File ID
                        strPath = GetPath(dsSearchContainer.Tables(0).Rows(intSearchRow)("Fileid"), "N")
                        arrSplit = strPath.Split(">")
                        ' A row is kept when the first search-path entry is the literal
                        ' "Docsvault", or when the second entry occurs in the first path segment.
                        ' InStr's nonzero position converts to True. OrElse means the second entry
                        ' is not read when the first test passes.
                        If strSearchPath(0).ToString = "Docsvault" OrElse InStr(arrSplit(0).ToString, strSearchPath(1).ToString) Then
                            drow = dtSearchTab.NewRow
                            drow.Item("Name") = dsSearchContainer.Tables(0).Rows(intSearchRow)("FileName")
                            ' Val reads the byte size, and dividing by 1024 gives a Double that
                            ' CInt rounds to even. For example, 1536 bytes gives 1.5, which rounds
                            ' to 2 KB, while 2560 bytes gives 2.5, which rounds to 2 KB. Sizes up
                            ' to 512 bytes round to 0 and are shown as "1 KB".
                            strDispSize = CInt(Val(dsSearchContainer.Tables(0).Rows(intSearchRow)("FileSize")) / 1024).ToString & " KB"
                            If strDispSize = "0 KB" Then
                                drow.Item("Display Size") = "1 KB"
                            Else
                                drow.Item("Display Size") = strDispSize
                            End If

                            drow.Item("Created Date") = dsSearchContainer.Tables(0).Rows(intSearchRow)("FileCreatedDate")
                            drow.Item("Modified Date") = dsSearchContainer.Tables(0).Rows(intSearchRow)("FileModifiedDate")
                            drow.Item("Accessed Date") = dsSearchContainer.Tables(0).Rows(intSearchRow)("FileAccessedDate")
                            drow.Item("Check Out") = dsSearchContainer.Tables(0).Rows(intSearchRow)("CheckoutBy")


                            ' The display name of whoever checked the file out comes from a
                            ' separate scalar query per row. A null CheckoutBy gives an empty
                            ' name.
                            If Not IsDBNull(dsSearchContainer.Tables(0).Rows(intSearchRow)("checkoutby")) Then
                                drow.Item("Out By") = objDB.cmdExecuteScalar("select username from usermaster where userid ='" & dsSearchContainer.Tables(0).Rows(intSearchRow)("checkoutby") & "'", False)
                            Else
                                drow.Item("Out By") = ""
                            End If
                            drow.Item("Description") = dsSearchContainer.Tables(0).Rows(intSearchRow)("FileDesc")

                            drow.Item("Path") = arrSplit(0)
                            drow.Item("Version") = ""
                            drow.Item("Icon") = ""
                            ' IDs beginning with "FD" get icon index 0 and Tag "b". Every other ID
                            ' gets an extension-based icon and Tag "C".
                            If dsSearchContainer.Tables(0).Rows(intSearchRow)("FileID").Substring(0, 2) = "FD" Then
                                drow.Item("Icon") = 0
                            Else
                                'Sets the Extension value
                                Ext = dsSearchContainer.Tables(0).Rows(intSearchRow)("FileName")

                                ' The extension runs from the last dot and includes the dot, so
                                ' "report.v2.pdf" gives ".pdf". A name without a dot is used
                                ' whole.
                                If InStr(Ext, ".") Then
                                    IconExt = Ext.Substring(Ext.LastIndexOf("."))
                                Else
                                    IconExt = Ext.ToString
                                End If

                                ' The colour passed to GetIconIDX is 1 when the current user
                                ' (strUserId) holds the checkout and 2 when someone else does. It
                                ' is 0 when CheckoutBy or OwnerID is empty.
                                If dsSearchContainer.Tables(0).Rows(intSearchRow)("CheckoutBy").ToString <> "" And dsSearchContainer.Tables(0).Rows(intSearchRow)("OwnerID") <> "" Then
                                    If strUserId = dsSearchContainer.Tables(0).Rows(intSearchRow)("CheckoutBy") Then
                                        intcolor = 1
                                    Else
                                        intcolor = 2
                                    End If
                                Else
                                    intcolor = 0
                                End If
                                drow.Item("Icon") = GetIconIDX(IconExt, intcolor, False)
                            End If
                            drow.Item("Type") = ""
                            ' Numeric Size is set only when FileSize has text. Otherwise the
                            ' column keeps its default.
                            If dsSearchContainer.Tables(0).Rows(intSearchRow)("FileSize").ToString <> "" Then
                                drow.Item("Size") = CDbl(dsSearchContainer.Tables(0).Rows(intSearchRow)("FileSize"))
                            End If

                            If dsSearchContainer.Tables(0).Rows(intSearchRow)("FileId").ToString.Substring(0, 2) = "FD" Then
                                drow.Item("Tag") = "b"
                            Else
                                drow.Item("Tag") = "C"
                            End If
                            drow.Item("ID") = dsSearchContainer.Tables(0).Rows(intSearchRow)("FileId")
                            drow.Item("thumbnail") = dsSearchContainer.Tables(0).Rows(intSearchRow)("thumbnail")

                            If dsSearchContainer.Tables(0).Rows(intSearchRow)("Notes") IsNot Nothing Then
                                drow.Item("Notes") = dsSearchContainer.Tables(0).Rows(intSearchRow)("Notes")
                            Else
                                drow.Item("Notes") = ""
                            End If

                            ' Files without a stored thumbnail show the large icon for their
                            ' extension. Otherwise the stored bytes are decoded into a Bitmap. The
                            ' MemoryStream is left open because a Bitmap built from a stream needs
                            ' that stream for as long as the image lives.
                            If drow.Item("thumbnail") Is System.DBNull.Value Then
                                Dim strextension As String = System.IO.Path.GetExtension(drow("Name"))
                                Dim Iconimage As Image = getLargeIcon(strextension)
                                drow.Item("Picture") = Iconimage
                            Else
                                Dim Data() As Byte = dsSearchContainer.Tables(0).Rows(intSearchRow).Item("thumbnail")
                                Dim g_MemoryStream As New System.IO.MemoryStream(Data)
                                Dim ThumbImage As Image
                                ThumbImage = New Bitmap(g_MemoryStream)
                                drow.Item("Picture") = ThumbImage
                            End If
                            ' Without the flag filter, flag details are fetched per file. If
                            ' several flags are assigned, the last row read decides both the name
                            ' and the icon.
                            If Not cbkFlag.Checked Then
                                Dim FlagID As Integer = -1

                                Dim reader As FbDataReader
                                reader = objDB.cmdExecuteReader("select FLAGMASTER.FLAGIMAGEID,FLAGMASTER.FLGNAME from flagmaster ,flagassign  where flagmaster.flagid = flagassign.flagid and flagassign.FILEID = '" & dsSearchContainer.Tables(0).Rows(intSearchRow)("FileId") & "'")
                                While reader.Read()
                                    FlagID = CInt(reader(0))
                                    drow.Item("FLAGNAME") = reader(1)
                                End While

                                ' -1 in FLAGICON marks a file with no flag.
                                If FlagID <> -1 Then
                                    drow.Item("FLAGICON") = FlagID
                                Else
                                    drow.Item("FLAGICON") = -1
                                End If

                                reader.Close()
                            Else

                                ' In flag-filtered mode the joined query already carries the flag
                                ' columns, so no extra query is needed.
                                drow.Item("FLAGICON") = CInt(dsSearchContainer.Tables(0).Rows(intSearchRow).Item("FLAGIMAGEID"))
                                drow.Item("FLAGNAME") = dsSearchContainer.Tables(0).Rows(intSearchRow).Item("FLGNAME")
                            End If

                            dtSearchTab.Rows.Add(drow)
                            ' DoEvents after each added row lets the form repaint and handle input
                            ' while a long result list is built.
                            Application.DoEvents()
                        End If
                    Next
                    ' Both datasets are cleared once the batched mode has filled dtSearchTab, and
                    ' the method returns.
                    dsSearchContainer.Clear()
                    dsResultDataset.Clear()
                    Exit Sub
                Else
                    'RDO ALL IF THEN STARTS
                    For intResultRow = 0 To dsResultDataset.Tables(0).Rows.Count - 1
                        ' The non-batched mode runs one CONTAINER query per matched FileID and
                        ' checks the stop flag before each one.
                        If blnSearchThread = True Then
                            Exit Sub
                        End If

                        If strSearchText.Trim() <> "" Then

                            ' Index 0 combines the free text with the ID using AND, so a file is
                            ' shown only if it matches both. Other indices combine them with OR,
                            ' so every query also returns every row matching the text. In both
                            ' cases the deleted-file test sits only inside the ID clause.
                            If rdoCondition.SelectedIndex = 0 Then

                                If Not cbkFlag.Checked Then
                                    dsSearchContainer = objDB.cmdDataset("Select * from container where " & strSearchText & " And " & "(FileID='" & dsResultDataset.Tables(0).Rows(intResultRow)("FileID") & "' and FILEDELETEFLAG <> 'Y') Order by Filename")
                                Else
                                    dsSearchContainer = objDB.cmdDataset("SELECT CONTAINER.*, FLAGMASTER.FLGNAME, FLAGMASTER.FLAGIMAGEID " & _
                                                                         " FROM CONTAINER INNER JOIN (FLAGMASTER INNER JOIN FLAGASSIGN ON FLAGMASTER.FLAGID = FLAGASSIGN.FLAGID) ON CONTAINER.FILEID = FLAGASSIGN.FILEID " & _
                                                                         " WHERE " & strSearchText & " And " & "(CONTAINER.FileID='" & dsResultDataset.Tables(0).Rows(intResultRow)("FileID") & "' and FILEDELETEFLAG <> 'Y') Order by Filename")
                                End If


                            Else

                                If Not cbkFlag.Checked Then
                                    dsSearchContainer = objDB.cmdDataset("Select * from container where " & strSearchText & " Or " & "(FileID='" & dsResultDataset.Tables(0).Rows(intResultRow)("FileID") & "' and FILEDELETEFLAG <> 'Y') Order by Filename")
                                Else
                                    dsSearchContainer = objDB.cmdDataset("SELECT CONTAINER.*, FLAGMASTER.FLGNAME, FLAGMASTER.FLAGIMAGEID " & _
                                                                         " FROM CONTAINER INNER JOIN (FLAGMASTER INNER JOIN FLAGASSIGN ON FLAGMASTER.FLAGID = FLAGASSIGN.FLAGID) ON CONTAINER.FILEID = FLAGASSIGN.FILEID " & _
                                                                         " WHERE " & strSearchText & " Or " & "(CONTAINER.FileID='" & dsResultDataset.Tables(0).Rows(intResultRow)("FileID") & "' and FILEDELETEFLAG <> 'Y') Order by Filename")
                                End If


                            End If
                        Else
                            ' Without free text, only this ID is fetched, and only if its delete
                            ' flag is not "Y".
                            dsSearchContainer = objDB.cmdDataset("Select * from container where FileID='" & dsResultDataset.Tables(0).Rows(intResultRow)("FileID") & "' and FILEDELETEFLAG <> 'Y' Order by Filename")

                        End If

                        ' Each returned row is mapped exactly as in the batched mode, with
                        ' PageCount added. The same scope check on the first path segment applies.
                        For intContainerRow = 0 To dsSearchContainer.Tables(0).Rows.Count - 1
                            Dim strPath As String
                            Dim arrSplit() As String

                            strPath = GetPath(dsSearchContainer.Tables(0).Rows(intContainerRow)("Fileid"), "N")
                            arrSplit = strPath.Split(">")


                            If strSearchPath(0).ToString = "Docsvault" OrElse InStr(arrSplit(0).ToString, strSearchPath(1).ToString) Then

                                drow = dtSearchTab.NewRow
                                drow.Item("Name") = dsSearchContainer.Tables(0).Rows(intContainerRow)("FileName")
                                strDispSize = CInt(Val(dsSearchContainer.Tables(0).Rows(intContainerRow)("FileSize")) / 1024).ToString & " KB"
                                If strDispSize = "0 KB" Then
                                    drow.Item("Display Size") = "1 KB"
                                Else
                                    drow.Item("Display Size") = strDispSize

                                End If

                                drow.Item("Created Date") = dsSearchContainer.Tables(0).Rows(intContainerRow)("FileCreatedDate")
                                drow.Item("Modified Date") = dsSearchContainer.Tables(0).Rows(intContainerRow)("FileModifiedDate")
                                drow.Item("Accessed Date") = dsSearchContainer.Tables(0).Rows(intContainerRow)("FileAccessedDate")
                                drow.Item("Check Out") = dsSearchContainer.Tables(0).Rows(intContainerRow)("CheckoutBy")

                                If Not IsDBNull(dsSearchContainer.Tables(0).Rows(intContainerRow)("checkoutby")) Then
                                    drow.Item("Out By") = objDB.cmdExecuteScalar("select username from usermaster where userid ='" & dsSearchContainer.Tables(0).Rows(intContainerRow)("checkoutby") & "'", False)
                                Else
                                    drow.Item("Out By") = ""
                                End If
                                drow.Item("Description") = dsSearchContainer.Tables(0).Rows(intContainerRow)("FileDesc")

                                drow.Item("Path") = arrSplit(0)
                                drow.Item("Version") = ""
                                drow.Item("Icon") = ""

                                If dsSearchContainer.Tables(0).Rows(intContainerRow)("FileID").Substring(0, 2) = "FD" Then
                                    drow.Item("Icon") = 0
                                Else
                                    'Sets the Extension value
                                    Ext = dsSearchContainer.Tables(0).Rows(intContainerRow)("FileName")

                                    If InStr(Ext, ".") Then
                                        IconExt = Ext.Substring(Ext.LastIndexOf("."))
                                    Else
                                        IconExt = Ext.ToString
                                    End If
                                    If dsSearchContainer.Tables(0).Rows(intContainerRow)("CheckoutBy").ToString <> "" And dsSearchContainer.Tables(0).Rows(intContainerRow)("OwnerID") <> "" Then
                                        If strUserId = dsSearchContainer.Tables(0).Rows(intContainerRow)("CheckoutBy") Then
                                            intcolor = 1
                                        Else
                                            intcolor = 2
                                        End If
                                    Else
                                        intcolor = 0
                                    End If
                                    drow.Item("Icon") = GetIconIDX(IconExt, intcolor, False)
                                End If
                                drow.Item("Type") = ""
                                If dsSearchContainer.Tables(0).Rows(intContainerRow)("FileSize").ToString <> "" Then
                                    drow.Item("Size") = CDbl(dsSearchContainer.Tables(0).Rows(intContainerRow)("FileSize"))
                                End If
                                If dsSearchContainer.Tables(0).Rows(intContainerRow)("FileId").ToString.Substring(0, 2) = "FD" Then
                                    drow.Item("Tag") = "b"
                                Else
                                    drow.Item("Tag") = "C"
                                End If
                                drow.Item("ID") = dsSearchContainer.Tables(0).Rows(intContainerRow)("FileId")
                                drow.Item("thumbnail") = dsSearchContainer.Tables(0).Rows(intContainerRow)("thumbnail")
                                ' A page count of 0 is stored as DBNull so the grid shows it blank
                                ' rather than as zero.
                                drow.Item("PageCount") = IIf(dsSearchContainer.Tables(0).Rows(intContainerRow)("PageCount") = 0, DBNull.Value, dsSearchContainer.Tables(0).Rows(intContainerRow)("PageCount"))

                                If dsSearchContainer.Tables(0).Rows(intContainerRow)("Notes") IsNot Nothing Then
                                    drow.Item("Notes") = dsSearchContainer.Tables(0).Rows(intContainerRow)("Notes")
                                Else
                                    drow.Item("Notes") = ""
                                End If
                                If drow.Item("thumbnail") Is System.DBNull.Value Then
                                    Dim strextension As String = System.IO.Path.GetExtension(drow("Name"))
                                    Dim Iconimage As Image = getLargeIcon(strextension)
                                    drow.Item("Picture") = Iconimage
                                Else
                                    Dim Data() As Byte = dsSearchContainer.Tables(0).Rows(intContainerRow).Item("thumbnail")
                                    Dim g_MemoryStream As New System.IO.MemoryStream(Data)
                                    Dim ThumbImage As Image
                                    ThumbImage = New Bitmap(g_MemoryStream)
                                    drow.Item("Picture") = ThumbImage
                                End If

                                If Not cbkFlag.Checked Then
                                    Dim FlagID As Integer = -1

                                    Dim reader As FbDataReader
                                    reader = objDB.cmdExecuteReader("select FLAGMASTER.FLAGIMAGEID,FLAGMASTER.FLGNAME from flagmaster ,flagassign  where flagmaster.flagid = flagassign.flagid and flagassign.FILEID = '" & dsSearchContainer.Tables(0).Rows(intContainerRow)("FileId") & "'")
                                    While reader.Read()
                                        FlagID = CInt(reader(0))
                                        drow.Item("FLAGNAME") = reader(1)
                                    End While

                                    If FlagID <> -1 Then
                                        drow.Item("FLAGICON") = FlagID
                                    Else
                                        drow.Item("FLAGICON") = -1
                                    End If

                                    reader.Close()
                                Else

                                    drow.Item("FLAGICON") = CInt(dsSearchContainer.Tables(0).Rows(intContainerRow).Item("FLAGIMAGEID"))
                                    drow.Item("FLAGNAME") = dsSearchContainer.Tables(0).Rows(intContainerRow).Item("FLGNAME")
                                End If


                                dtSearchTab.Rows.Add(drow)
                                Application.DoEvents()
                            End If
                        Next
                        ' The per-file result is cleared before the next FileID is queried.
                        dsSearchContainer.Clear()
                    Next
                    dsResultDataset.Clear()
                End If
            End If
        Catch ex As Exception
            ' Any failure is logged with the full exception text, and a message box appears only
            ' when Show_Error is set. Rows already added to dtSearchTab before the failure remain.
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

End Class
End Namespace
