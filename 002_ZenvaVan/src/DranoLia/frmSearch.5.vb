Imports DranoLia.MainModule
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.ComponentModel
Imports System.IO
Imports FirebirdSql.Data.FirebirdClient


Namespace DranoLia
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Turns the search box text into a LIKE pattern in strSearchQuery according to rdoOption,
    ''' then, in simple search, fills dtSearchTab first with matching FOLDERSTRUCTURE rows and then
    ''' with matching CONTAINER rows, refreshing the grid after each row. Advanced search goes to
    ''' AdvanceSearchModified instead. Any exception is written to the log and shown only when
    ''' Show_Error is set, and rows already added stay in the table.
    ''' </summary>
    Sub SetSearchQueryFromDB()
        ' Declared outside the Try so it can serve as the default for dsFiles later. If the folder
        ' phase never runs, it stays Nothing and the file loop is skipped unless a file query
        ' assigns dsFiles.
        Dim dsSubFolders As DataSet

        Try
            Dim strSerachText As String
            Dim arrSearchText() As String
            Dim m As Integer, p As Short
            Dim strExtnsn As String

            ' blnSearchThread is checked here and again before every folder and file row, so
            ' setting it ends the search at the next row while keeping rows already added.
            If blnSearchThread Then
                Exit Sub
            End If

            ' The text is uppercased, trimmed and split on single spaces, so two spaces in a row
            ' give an empty token. The "<> ''" guards below keep such a token away from
            ' Substring(0, 1); in OR mode with an empty pattern it becomes "%%".
            strSerachText = UCase(txtSearchText.Text).Trim
            arrSearchText = strSerachText.Split(" ")
            ' OR mode joins tokens with " Or " and appends to whatever strSearchQuery holds on
            ' entry. Example from an empty pattern with "report *.doc": "REPORT" has no star and
            ' gives "%REPORT%", then "*.DOC" starts with a star and adds " Or %.DOC", giving
            ' "%REPORT% Or %.DOC".
            Select Case rdoOption.SelectedIndex
                Case 0 'OR
                    For p = 0 To arrSearchText.Length - 1
                        ' A lone "*" or "*.*" becomes "%" when it is the first token. As a later
                        ' token, it is wrapped unchanged, so "*" adds " Or %*%".
                        If (arrSearchText(p).ToString = "*.*" Or arrSearchText(p).ToString = "*") Then
                            If (strSearchQuery = "") Then
                                strSearchQuery = "%"
                            Else
                                strSearchQuery = strSearchQuery & " Or %" & arrSearchText(p) & "%"
                            End If
                        Else
                            ' A leading star becomes "%" with no trailing "%", so "*.PDF" gives
                            ' "%.PDF", which matches names ending in .PDF rather than names
                            ' containing it.
                            If (arrSearchText(p) <> "") AndAlso (arrSearchText(p).Substring(0, 1) = "*") Then
                                If (strSearchQuery = "") Then
                                    strSearchQuery = "%" & arrSearchText(p).Substring(1)
                                Else
                                    strSearchQuery = strSearchQuery & " Or %" & arrSearchText(p).Substring(1)
                                End If
                            Else
                                If (strSearchQuery = "") Then
                                    ' A token without stars is wrapped for a contains-match. A
                                    ' token with stars has each "*" turned into "%" and gets one
                                    ' trailing "%", so "A*B" gives "A%B%".
                                    If (InStr(arrSearchText(p), "*")) = 0 Then
                                        strSearchQuery = "%" & arrSearchText(p) & "%"
                                    Else
                                        strSearchQuery = Replace(arrSearchText(p), "*", "%") & "%"
                                    End If
                                Else
                                    If (InStr(arrSearchText(p), "*")) = 0 Then
                                        strSearchQuery = strSearchQuery & " Or %" & arrSearchText(p) & "%"
                                    Else
                                        strSearchQuery = strSearchQuery & " Or " & Replace(arrSearchText(p), "*", "%") & "%"
                                    End If
                                End If
                            End If
                        End If
                    Next p
                ' AND mode follows OR mode for a lone star and a leading star, but joins with "
                ' And ". It does not convert stars inside a token, so "A*B" gives "%A*B%".
                Case 1 'AND
                    For p = 0 To arrSearchText.Length - 1
                        If (arrSearchText(p).ToString = "*.*" Or arrSearchText(p).ToString = "*") Then
                            If (strSearchQuery = "") Then
                                strSearchQuery = "%"
                            Else
                                strSearchQuery = strSearchQuery & " And %" & arrSearchText(p) & "%"
                            End If
                        Else
                            If (arrSearchText(p) <> "") AndAlso (arrSearchText(p).Substring(0, 1) = "*") Then
                                If (strSearchQuery = "") Then
                                    strSearchQuery = "%" & arrSearchText(p).Substring(1)
                                Else
                                    strSearchQuery = strSearchQuery & " And %" & arrSearchText(p).Substring(1)
                                End If
                            Else
                                If (strSearchQuery = "") Then
                                    strSearchQuery = "%" & arrSearchText(p) & "%"
                                Else
                                    strSearchQuery = strSearchQuery & " And %" & arrSearchText(p) & "%"
                                End If
                            End If
                        End If
                    Next p
                ' EXACT takes the raw box text, neither uppercased nor trimmed, and replaces any
                ' earlier pattern instead of appending to it.
                Case 2 'EXACT
                    strSearchQuery = txtSearchText.Text
            End Select

            'Replace Questionmark with underscore
            strSearchQuery = Replace(strSearchQuery, "?", "_")
            ' strContectSearch keeps a copy of the final pattern after "?" has become "_",
            ' whichever mode built it.
            strContectSearch = strSearchQuery

            ' This call runs before the queries below, which use strSearchFolderQuery and
            ' strSearchText as raw WHERE fragments; neither is assigned in this method.
            CheckConditionAndSetQueryFromDB(strSearchQuery)
            Dim strFolderList As String
            Dim intCntr As Integer
            ' intCntr counts rows added across both the folder and file loops. Rows 1 to 100 only
            ' raise it to 100. The 101st row finds 100, resets it to 0 and triggers MemoryRefresh
            ' and OptimizeMemory, so the next refresh comes at row 202.
            intCntr = 0
            If blnAdvSearch = False Then
                ' When "inside file" is the only box ticked, the method returns before adding any
                ' folder or file rows and before the all-versions search.
                If cbkInsideFile.Checked = True And cbkFileName.Checked = False And cbkDescription.Checked = False And cbkversionnote.Checked = False And ChkAnnotation.Checked = False Then
                    Exit Sub
                Else
                    ' Folders are searched only when a folder condition exists, is not the empty
                    ' "()" and size filtering is off. The date column names are rewritten to the
                    ' FOLDERSTRUCTURE spellings, since the condition is written with file column
                    ' names.
                    If strSearchFolderQuery <> "" And strSearchFolderQuery <> "()" And cbkSize.Checked = False Then
                        'for replace property search criteria for folder result
                        strSearchFolderQuery = strSearchFolderQuery.Replace("FILEMODIFIEDDATE", "FOLDERMODIFIEDDATE")
                        strSearchFolderQuery = strSearchFolderQuery.Replace("FILECREATEDDATE", "FOLDERCREATEDATE")
                        ' When only version notes or annotations are searched, without name or
                        ' description, the folder phase is skipped and control jumps to the file
                        ' label, leaving strFolderList unset.
                        If ((cbkversionnote.Checked Or ChkAnnotation.Checked) And (cbkFileName.Checked = False And cbkDescription.Checked = False)) Then
                            GoTo file
                        End If
                        ' A scope other than "Melranex" or empty limits results to one folder
                        ' tree. strFolderList becomes an OR chain of FOLDERHEADER equalities: the
                        ' last segment of strSearchPath(1), plus one equality per row that
                        ' GET_FOLDERS_FILES returns for that id with STATE N and FOLDERFLAG Y.
                        If btnEdit.Text <> "Melranex" And btnEdit.Text <> "" Then
                            Dim strFolderlistArray As New ArrayList
                            Dim strFolderListValue As New ArrayList
                            Dim checkpath As Short = 0
                            strFolderlistArray.Add("FID")
                            ' With a backslash, only the part after the last backslash is passed,
                            ' so "ROOT\FD01" gives "FD01". Without one, the whole string is
                            ' passed.
                            If InStr(strSearchPath(1), "\") Then
                                strFolderListValue.Add(strSearchPath(1).Substring(strSearchPath(1).LastIndexOf("\") + 1))
                            Else
                                strFolderListValue.Add(strSearchPath(1))
                            End If
                            strFolderlistArray.Add("STATE")
                            strFolderListValue.Add("N")
                            strFolderlistArray.Add("FOLDERFLAG")
                            strFolderListValue.Add("Y")
                            Dim cmdHeaderReader As FbDataReader = objDB.storeProcedureReader("GET_FOLDERS_FILES", strFolderlistArray, strFolderListValue)
                            ' LastIndexOf returns -1 when there is no backslash, so Substring(0)
                            ' keeps the whole value. Single quotes are doubled so each header fits
                            ' inside its quoted literal.
                            strFolderList = "FOLDERHEADER = '" & strSearchPath(1).ToString.Substring(strSearchPath(1).LastIndexOf("\") + 1).Replace("'", "''") & "'"
                            While cmdHeaderReader.Read
                                strFolderList = strFolderList & " OR FOLDERHEADER ='" & cmdHeaderReader(0).ToString.Substring(cmdHeaderReader(0).ToString.LastIndexOf("\") + 1).Replace("'", "''") & "'"
                            End While
                            cmdHeaderReader.Close()

                            ' With the flag filter ticked, the inner join with FLAGASSIGN and
                            ' FLAGMASTER keeps only flagged folders and brings in FLGNAME and
                            ' FLAGIMAGEID, which replace the per-row flag lookup below. Headers
                            ' starting with "DR" are excluded in both forms.
                            If cbkFlag.Checked = False Then
                                dsSubFolders = objDB.cmdDataset("Select * from FOLDERSTRUCTURE WHERE (" & strSearchFolderQuery & ") AND FOLDERDELETEFLAG <> 'Y' AND FOLDERHEADER NOT LIKE 'DR%' AND (" & strFolderList & ") Order by FOLDERNAME")
                            Else
                                dsSubFolders = objDB.cmdDataset("SELECT FOLDERSTRUCTURE.*, FLAGMASTER.FLGNAME, FLAGMASTER.FLAGIMAGEID " & _
      "  FROM FOLDERSTRUCTURE INNER JOIN (FLAGMASTER INNER JOIN FLAGASSIGN ON FLAGMASTER.FLAGID = FLAGASSIGN.FLAGID) ON FOLDERSTRUCTURE.FOLDERID = FLAGASSIGN.FOLDERID  WHERE (" & strSearchFolderQuery & ") AND FOLDERDELETEFLAG <> 'Y' AND FOLDERHEADER NOT LIKE 'DR%' AND (" & strFolderList & ") Order by FOLDERNAME")
                            End If

                        Else
                            If cbkFlag.Checked = False Then
                                dsSubFolders = objDB.cmdDataset("Select * from FOLDERSTRUCTURE WHERE (" & strSearchFolderQuery & ") AND FOLDERDELETEFLAG <> 'Y' AND FOLDERHEADER NOT LIKE 'DR%' Order by FOLDERNAME")
                            Else
                                dsSubFolders = objDB.cmdDataset("SELECT FOLDERSTRUCTURE.*, FLAGMASTER.FLGNAME, FLAGMASTER.FLAGIMAGEID " & _
                                "  FROM FOLDERSTRUCTURE INNER JOIN (FLAGMASTER INNER JOIN FLAGASSIGN ON FLAGMASTER.FLAGID = FLAGASSIGN.FLAGID) ON FOLDERSTRUCTURE.FOLDERID = FLAGASSIGN.FOLDERID  WHERE (" & strSearchFolderQuery & ") AND FOLDERDELETEFLAG <> 'Y' AND FOLDERHEADER NOT LIKE 'DR%' Order by FOLDERNAME")
                            End If
                        End If

                        ' GetPath gives a ">"-separated string, and only its first segment is
                        ' used, both for the scope test and as the displayed Path.
                        For m = 0 To dsSubFolders.Tables(0).Rows.Count - 1
                            If blnSearchThread Then
                                Exit Sub
                            End If
                            Dim strFolder As String = GetPath(dsSubFolders.Tables(0).Rows(m).Item("FOLDERID"), "N")
                            arrSearchText = strFolder.split(">")

                            ' A row is kept when the scope is "Melranex" or when the path's first
                            ' segment contains strSearchPath(1); InStr returns a position, and any
                            ' nonzero position counts as True.
                            If strSearchPath(0).ToString = "Melranex" OrElse InStr(arrSearchText(0).ToString, strSearchPath(1).ToString) Then
                                If intCntr < 100 Then
                                    intCntr += 1
                                Else
                                    intCntr = 0
                                    objDB.MemoryRefresh()
                                    OptimizeMemory()
                                End If
                                ' Every column is set on the new row before Rows.Add, so the grid
                                ' never shows a half-filled folder row.
                                Dim drSearchTab As DataRow = dtSearchTab.NewRow
                                drSearchTab.Item("Name") = dsSubFolders.Tables(0).Rows(m).Item("FOLDERNAME")
                                drSearchTab.Item("Display Size") = ""
                                drSearchTab.Item("Created Date") = dsSubFolders.Tables(0).Rows(m).Item("FOLDERCREATEDATE")
                                drSearchTab.Item("Modified Date") = dsSubFolders.Tables(0).Rows(m).Item("FOLDERMODIFIEDDATE")
                                drSearchTab.Item("Accessed Date") = dsSubFolders.Tables(0).Rows(m).Item("FOLDERAccessedDate")
                                drSearchTab.Item("Check Out") = dsSubFolders.Tables(0).Rows(m).Item("CheckoutBy")
                                ' The user name for the checkout is fetched with one scalar query
                                ' per row; a null CheckoutBy gives an empty name without a query.
                                If Not IsDBNull(dsSubFolders.Tables(0).Rows(m).Item("checkoutby")) Then
                                    drSearchTab.Item("Out By") = objDB.cmdExecuteScalar("select username from usermaster where userid ='" & dsSubFolders.Tables(0).Rows(m).Item("checkoutby").ToString.Replace("'", "''") & "'", False)
                                Else
                                    drSearchTab.Item("Out By") = ""
                                End If
                                drSearchTab.Item("Description") = dsSubFolders.Tables(0).Rows(m).Item("FolderDesc")

                                drSearchTab.Item("Path") = arrSearchText(0)
                                drSearchTab.Item("Version") = ""
                                drSearchTab.Item("Icon") = ""

                                ' Folder ids starting with "FD" get icon 19 when the current user
                                ' checked the folder out, 15 when someone else did, and 0
                                ' otherwise. CheckoutBy and OwnerID must both be non-empty to
                                ' count as checked out. Other ids keep an empty Icon.
                                If dsSubFolders.Tables(0).Rows(m).Item("FOLDERID").Substring(0, 2) = "FD" Then
                                    drSearchTab.Item("Icon") = 0
                                    Dim I As Integer
                                    If ((dsSubFolders.Tables(0).Rows(m).Item("CheckoutBy").ToString <> "") And (dsSubFolders.Tables(0).Rows(m).Item("OwnerID") <> "")) Then
                                        If strUserId = dsSubFolders.Tables(0).Rows(m).Item("Checkoutby") Then
                                            I = 19
                                        Else
                                            I = 15
                                        End If
                                    Else
                                        I = 0
                                    End If
                                    drSearchTab.Item("Icon") = I
                                End If
                                ' The Tag separates the two id kinds: "b" for "FD" ids and "C" for
                                ' the rest, the same rule the file loop applies.
                                If (dsSubFolders.Tables(0).Rows(m).Item("FOLDERID").ToString.Substring(0, 2) = "FD") Then
                                    drSearchTab.Item("Tag") = "b"
                                Else
                                    drSearchTab.Item("Tag") = "C"

                                End If
                                drSearchTab.Item("Type") = ""
                                drSearchTab.Item("ID") = dsSubFolders.Tables(0).Rows(m).Item("FOLDERID")
                                drSearchTab.Item("thumbnail") = DBNull.Value
                                ' Folder rows have no thumbnail or page count and always show
                                ' image 1 of the card view image list.
                                drSearchTab.Item("Picture") = objMain.imglstcardview.Images(1)
                                drSearchTab.Item("Notes") = ""

                                drSearchTab.Item("PageCount") = DBNull.Value
                                If cbkFlag.Checked = False Then

                                    ' Without the flag filter, flags are read per row. If several
                                    ' are assigned, the last one read sets both icon and name.
                                    ' With none, FLAGICON is -1 and FLAGNAME is left unset.
                                    Dim intIconId As Integer = -1
                                    Dim rsFlag As FbDataReader = objDB.cmdExecuteReader("select FLAGMASTER.FLAGIMAGEID,FLAGMASTER.FLGNAME from flagmaster ,flagassign  where flagmaster.flagid = flagassign.flagid and flagassign.FOLDERID = '" & dsSubFolders.Tables(0).Rows(m).Item("FOLDERID").ToString.Replace("'", "''") & "'")
                                    While rsFlag.Read
                                        intIconId = rsFlag.Item(0)
                                        drSearchTab.Item("FLAGNAME") = rsFlag.Item(1)
                                    End While
                                    If intIconId <> -1 Then
                                        drSearchTab.Item("FLAGICON") = intIconId
                                    Else
                                        drSearchTab.Item("FLAGICON") = -1
                                    End If
                                    rsFlag.Close()
                                Else
                                    drSearchTab.Item("FLAGICON") = CInt(dsSubFolders.Tables(0).Rows(m).Item("FLAGIMAGEID"))
                                    drSearchTab.Item("FLAGNAME") = dsSubFolders.Tables(0).Rows(m).Item("FLGNAME")
                                End If
                                ' Each row is added and the grid refreshed at once. DoEvents then
                                ' lets pending UI events run between rows, so results appear as
                                ' they are found.
                                dtSearchTab.Rows.Add(drSearchTab)
                                objMain.gvActiveView.RefreshData()
                                Application.DoEvents()
                            End If
                        Next m
                        ' Clear empties the tables but keeps the DataSet, so a dsFiles left on
                        ' this default loops over zero rows.
                        dsSubFolders.Clear()
                    End If
' Target of the GoTo above. It is also reached after a normal folder phase, so the file phase runs
' in both cases.
file:
                End If
                ' Memory is refreshed between the folder and file phases, whatever intCntr holds.
                objDB.MemoryRefresh()
                OptimizeMemory()
                Dim dsFiles As DataSet = dsSubFolders
                ' The file query is scoped only when the folder branch built strFolderList.
                ' Renaming FOLDERHEADER to CONTAINER.FOLDERID applies the same folder set to
                ' files. After the GoTo, or when there was no folder condition, strFolderList is
                ' Nothing and the unscoped form below is used.
                If btnEdit.Text <> "Melranex" And btnEdit.Text <> "" And Not strFolderList Is Nothing Then
                    strFolderList = strFolderList.Replace("FOLDERHEADER", "CONTAINER.FOLDERID")
                    If cbkFlag.Checked = False Then
                        dsFiles = objDB.cmdDataset("Select * from CONTAINER WHERE " & strSearchText & " and FILEDELETEFLAG <> 'Y' AND (" & strFolderList & ") Order by Filename")

                    Else
                        dsFiles = objDB.cmdDataset("SELECT CONTAINER.*, FLAGMASTER.FLGNAME, FLAGMASTER.FLAGIMAGEID " & _
    " FROM CONTAINER INNER JOIN (FLAGMASTER INNER JOIN FLAGASSIGN ON FLAGMASTER.FLAGID = FLAGASSIGN.FLAGID) ON CONTAINER.FILEID = FLAGASSIGN.FILEID  WHERE " & strSearchText & " and FILEDELETEFLAG <> 'Y' AND (" & strFolderList & ") Order by Filename")
                    End If
                Else
                    ' Without scope, files are queried only when strSearchText is not blank.
                    ' Otherwise dsFiles keeps its default from the folder phase.
                    If strSearchText.Trim <> "" Then

                        If cbkFlag.Checked = False Then
                            dsFiles = objDB.cmdDataset("Select * from CONTAINER WHERE " & strSearchText & " and FILEDELETEFLAG <> 'Y' Order by Filename")
                        Else
                            dsFiles = objDB.cmdDataset("SELECT CONTAINER.*, FLAGMASTER.FLGNAME, FLAGMASTER.FLAGIMAGEID " & _
    " FROM CONTAINER INNER JOIN (FLAGMASTER INNER JOIN FLAGASSIGN ON FLAGMASTER.FLAGID = FLAGASSIGN.FLAGID) ON CONTAINER.FILEID = FLAGASSIGN.FILEID  WHERE " & strSearchText & " and FILEDELETEFLAG <> 'Y' Order by Filename")
                        End If

                    End If
                End If

                If Not dsFiles Is Nothing Then
                    For m = 0 To dsFiles.Tables(0).Rows.Count - 1

                        If blnSearchThread Then
                            Exit Sub
                        End If

                        ' File rows pass the same scope test as folders, using the first ">"
                        ' segment of the file's path.
                        Dim strFolder As String = GetPath(dsFiles.Tables(0).Rows(m).Item("Fileid"), "N")
                        arrSearchText = strFolder.split(">")

                        If strSearchPath(0).ToString = "Melranex" OrElse InStr(arrSearchText(0).ToString, strSearchPath(1).ToString) Then
                            If intCntr < 100 Then
                                intCntr += 1
                            Else
                                intCntr = 0
                                objDB.MemoryRefresh()
                                OptimizeMemory()
                            End If

                            Dim drSearchTab As DataRow = dtSearchTab.NewRow
                            drSearchTab.Item("Name") = dsFiles.Tables(0).Rows(m).Item("FileName")
                            ' The size in KB is rounded by CInt, and Format with "####" prints
                            ' nothing for zero. So 2048 bytes gives "2 KB", while 300 bytes gives
                            ' 0.29, then 0, then " KB". That value starts with a space, sorts
                            ' below "1 KB", and is displayed as "1 KB".
                            Dim sz As String = CStr(Format(CInt(Val(dsFiles.Tables(0).Rows(m).Item("FileSize")) / 1024), "####")) & " KB"

                            If sz < "1 KB" Then

                                drSearchTab.Item("Display Size") = "1 KB"

                            Else

                                drSearchTab.Item("Display Size") = sz
                            End If
                            drSearchTab.Item("Created Date") = dsFiles.Tables(0).Rows(m).Item("FileCreatedDate")
                            drSearchTab.Item("Modified Date") = dsFiles.Tables(0).Rows(m).Item("FileModifiedDate")
                            drSearchTab.Item("Accessed Date") = dsFiles.Tables(0).Rows(m).Item("FileAccessedDate")
                            drSearchTab.Item("Check Out") = dsFiles.Tables(0).Rows(m).Item("CheckoutBy")
                            If Not IsDBNull(dsFiles.Tables(0).Rows(m).Item("checkoutby")) Then
                                drSearchTab.Item("Out By") = objDB.cmdExecuteScalar("select username from usermaster where userid ='" & dsFiles.Tables(0).Rows(m).Item("checkoutby").ToString.Replace("'", "''") & "'", False)
                            Else
                                drSearchTab.Item("Out By") = ""
                            End If
                            drSearchTab.Item("Description") = dsFiles.Tables(0).Rows(m).Item("FileDesc")

                            drSearchTab.Item("Path") = arrSearchText(0)
                            ' The version number is shown only for files with more than one
                            ' version; single-version files show an empty cell.
                            If dsFiles.Tables(0).Rows(m).Item("Versions") > 1 Then
                                drSearchTab.Item("Version") = dsFiles.Tables(0).Rows(m).Item("Versions")
                            Else
                                drSearchTab.Item("Version") = ""
                            End If
                            drSearchTab.Item("Icon") = ""

                            ' File ids starting with "FD" get icon 0. Other files get an icon from
                            ' GetIconIDX using the extension from the last dot, dot included, so
                            ' "REPORT.PDF" gives ".PDF", or the whole name when there is no dot.
                            ' The state passed is 1 for checked out by the current user, 2 for
                            ' checked out by another user, and 0 otherwise.
                            If dsFiles.Tables(0).Rows(m).Item("FileID").Substring(0, 2) = "FD" Then
                                drSearchTab.Item("Icon") = 0
                            Else
                                strExtnsn = dsFiles.Tables(0).Rows(m).Item("FileName")
                                Dim strIcon As String
                                If InStr(strExtnsn, ".") Then
                                    strIcon = strExtnsn.Substring(strExtnsn.LastIndexOf("."))
                                Else
                                    strIcon = strExtnsn.ToString
                                End If
                                Dim I As Integer

                                If ((dsFiles.Tables(0).Rows(m).Item("CheckoutBy").ToString <> "") And (dsFiles.Tables(0).Rows(m).Item("OwnerID") <> "")) Then
                                    If strUserId = dsFiles.Tables(0).Rows(m).Item("CheckoutBy") Then
                                        I = 1
                                    Else
                                        I = 2
                                    End If
                                Else
                                    I = 0
                                End If

                                drSearchTab.Item("Icon") = GetIconIDX(strIcon, I, False)
                            End If
                            drSearchTab.Item("Type") = ""
                            ' The numeric Size is set only when FileSize has text, so the column
                            ' can be sorted by bytes while "Display Size" holds the rounded KB
                            ' text.
                            If dsFiles.Tables(0).Rows(m).Item("FileSize").ToString <> "" Then
                                drSearchTab.Item("Size") = CDbl(dsFiles.Tables(0).Rows(m).Item("FileSize"))
                            End If
                            If (dsFiles.Tables(0).Rows(m).Item("FileId").ToString.Substring(0, 2) = "FD") Then
                                drSearchTab.Item("Tag") = "b"

                            Else
                                drSearchTab.Item("Tag") = "C"

                            End If

                            drSearchTab.Item("ID") = dsFiles.Tables(0).Rows(m).Item("FileId")
                            drSearchTab.Item("thumbnail") = dsFiles.Tables(0).Rows(m).Item("thumbnail")
                            drSearchTab.Item("LinkTo") = dsFiles.Tables(0).Rows(m).Item("LinkTo")

                            ' A stored thumbnail is decoded from its bytes into a Bitmap for the
                            ' card picture. Without one, the large icon for the extension of
                            ' strExtnsn is used.
                            If dsFiles.Tables(0).Rows(m).Item("thumbnail") IsNot DBNull.Value Then
                                Dim buffer As Byte() = dsFiles.Tables(0).Rows(m).Item("thumbnail")
                                Dim ms As New MemoryStream(buffer)
                                Dim img As Image = New Bitmap(ms)
                                drSearchTab.Item("Picture") = img
                            Else
                                Dim strfiletype As String = Path.GetExtension(strExtnsn)
                                Dim largeIcon As System.Drawing.Image = getLargeIcon(strfiletype)
                                drSearchTab.Item("Picture") = largeIcon
                            End If
                            ' A page count of zero is stored as null, the same as a missing value,
                            ' so the grid shows no count for either.
                            If IsDBNull(dsFiles.Tables(0).Rows(m).Item("PageCount")) Then
                                drSearchTab.Item("PageCount") = DBNull.Value
                            Else
                                drSearchTab.Item("PageCount") = IIf(dsFiles.Tables(0).Rows(m).Item("PageCount") = 0, DBNull.Value, dsFiles.Tables(0).Rows(m).Item("PageCount"))
                            End If

                            ' Flag handling matches the folder loop but is keyed by FILEID. The
                            ' last flag read wins, and FLAGICON is -1 when the file has no flag.
                            If cbkFlag.Checked = False Then

                                Dim intIconId As Integer = -1
                                Dim rsFlag As FbDataReader = objDB.cmdExecuteReader("select FLAGMASTER.FLAGIMAGEID,FLAGMASTER.FLGNAME from flagmaster ,flagassign  where flagmaster.flagid = flagassign.flagid and flagassign.FILEID = '" & dsFiles.Tables(0).Rows(m).Item("FileId").ToString.Replace("'", "''") & "'")
                                While rsFlag.Read
                                    intIconId = rsFlag.Item(0)
                                    drSearchTab.Item("FLAGNAME") = rsFlag.Item(1)
                                End While
                                If intIconId <> -1 Then
                                    drSearchTab.Item("FLAGICON") = intIconId
                                Else
                                    drSearchTab.Item("FLAGICON") = -1
                                End If
                                rsFlag.Close()
                            Else

                                drSearchTab.Item("FLAGICON") = CInt(dsFiles.Tables(0).Rows(m).Item("FLAGIMAGEID"))
                                drSearchTab.Item("FLAGNAME") = dsFiles.Tables(0).Rows(m).Item("FLGNAME")
                            End If

                            ' Notes fall back to an empty string instead of null.
                            If Not IsDBNull(dsFiles.Tables(0).Rows(m).Item("Notes")) Then
                                drSearchTab.Item("Notes") = dsFiles.Tables(0).Rows(m).Item("Notes")
                            Else
                                drSearchTab.Item("Notes") = ""
                            End If
                            ' As with folders, the row is added and the grid refreshed before the
                            ' next file, so partial results stay visible if the search stops.
                            dtSearchTab.Rows.Add(drSearchTab)
                            objMain.gvActiveView.RefreshData()
                            Application.DoEvents()
                        End If
                    Next m
                    objDB.MemoryRefresh()
                    OptimizeMemory()
                End If

                    ' The all-versions search runs only after both phases of a simple search, and
                    ' only when the method did not return early.
                    If rdoVersion.SelectedIndex = 1 Then
                        SearchInAllversionFromDB()
                    End If
            Else
                ' Advanced search replaces the whole folder and file process here; only
                ' MemoryRefresh follows it.
                AdvanceSearchModified()

                objDB.MemoryRefresh()

            End If
        Catch ex As Exception
            ' Any exception ends the search where it occurred. It is always logged, and shown to
            ' the user only when Show_Error is set.
            WriteLog(ex.ToString())
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
