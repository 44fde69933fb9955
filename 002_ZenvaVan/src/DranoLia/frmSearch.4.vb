' Runs the search form's database and full-text content searches and fills the shared result table
' dtSearchTab. SearchFromDB validates the search text, builds the query through
' SetSearchQueryFromDB and, when inside-file search is checked, calls SearchForOnlyContent. That
' method takes hits from the content index, resolves each one to a path and file ID, and asks
' FillStringArrayFromDB to replace that array with Container record fields filtered by date, size,
' owner and checkout. The flag blnSearchThread is shared state: a search pass runs only while it
' is False, SearchMenuEnableDisable sets it True, and the content loop stops on the next hit once
' it is True. SearchMenuEnableDisable and SearchMenuDisable switch the main window's menus and
' toolbar buttons on and off.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Namespace DranoLia
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declaration Section"
#End Region

    ''' <summary>
    ''' Runs one search pass when no search is active and at least one criterion is set, then always
    ''' refreshes saved searches. Any exit goes through Finally, including the early return on bad
    ''' text. Finally re-enables the main window's menus, refreshes the database object's memory and
    ''' restores the cursor.
    ''' </summary>
    Public Sub SearchFromDB()
        Try
            If blnSearchThread = False Then
                WaitCursor()
                Dim arrSearchText As String()
                Dim i As Short

                ' Any criteria checkbox, an advanced search, or a checkout or owner lookup value
                ' is enough to run the query; with none of them only FillSaveSearch runs.
                If cbkFileName.Checked = True Or cbkDescription.Checked = True Or cbkInsideFile.Checked = True Or cbkversionnote.Checked = True Or ChkAnnotation.Checked = True Or cbkDate.Checked = True Or cbkSize.Checked = True Or blnAdvSearch = True Or Me.cbkFlag.Checked = True Or lkupCheckout.Text <> "" Or lkupOwner.Text <> "" Then
                    If txtSearchText.Text.Trim <> "" Then
                        ' Splitting on single spaces means a run of spaces yields empty tokens,
                        ' which the test below skips.
                        arrSearchText = txtSearchText.Text.Trim.Split(CType(" ", Char))
                        For i = 0 To arrSearchText.Length - 1

                            If arrSearchText(i).ToString.Trim <> "" Then
                                ' The test is on the whole trimmed text, not on the token, so the
                                ' first non-empty token decides it: text such as "a+b" shows the
                                ' message and returns before any query is built.
                                If Checkstring(txtSearchText.Text.Trim, "!&|^:'{}[]()-+") = True Then
                                    XtraMessageBox.Show(objMain, Message("A140") & "' + - && || ! () {} [] ^ ~ ? : ", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit Sub

                                End If
                            End If
                        Next
                    End If
                    SetSearchQueryFromDB()
                    If cbkInsideFile.Checked = True Then
                        ' SearchForOnlyContent adds its rows to dtSearchTab and skips any file ID
                        ' already present there.
                        SearchForOnlyContent()
                    End If
                End If

            End If
            ' Runs even when no criterion was set or a search was already active.
            FillSaveSearch()

            DefaultCursorProf()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            SearchMenuEnableDisable()
            objDB.MemoryRefresh()
            DefaultCursorProf()
        End Try
    End Sub

    ''' <summary>
    ''' Restores the main window after a search. Menus and the main toolbar buttons are enabled, and
    ''' the save-search button is enabled only when blnSaveSearch is False. The preview pane follows
    ''' the Image Preview menu, the search panel is hidden, and the status bar counts come from the
    ''' active grid view.
    ''' </summary>
    Private Sub SearchMenuEnableDisable()
        Try
            Dim blnEnable As Boolean
            blnEnable = True

            objMain.barFile.Enabled = blnEnable
            objMain.barEdit.Enabled = blnEnable
            objMain.barView.Enabled = blnEnable
            objMain.barTool.Enabled = blnEnable
            objMain.barHelp.Enabled = blnEnable

            If blnSaveSearch = True Then
                objMain.tbtnSaveSearch.Enabled = False

            Else
                objMain.tbtnSaveSearch.Enabled = True

            End If
            objMain.tbtnRecycleBin.Enabled = blnEnable
            objMain.tbtnTask.Enabled = blnEnable
            objMain.tbtnSearch.Enabled = blnEnable
            objMain.tbtnExplorer.Enabled = blnEnable
            objMain.tbtnthumbnails.Enabled = blnEnable
            ' True marks no search as running: SearchForOnlyContent checks it on each hit and
            ' leaves its loop, and SearchFromDB starts no new pass until it is False again.
            blnSearchThread = True

            If objMain.mnuImagePreview.Checked = False Then
                objMain.pnlPicture.Visible = False
            Else
                objMain.pnlPicture.Visible = True
            End If
            objMain.pnlsearch.Visible = False
            objMain.trvSearch.Enabled = True
            ' With 3 selected of 120 rows the captions read "3 Objects Selected" and "Total
            ' Objects: 120".
            objMain.BarStaticLeftPane.Caption = objMain.gvActiveView.SelectedRowsCount & " Objects Selected"
            objMain.barStaticTotal.Caption = "Total Objects: " & objMain.gvActiveView.RowCount
            ' Lets pending paint messages run so the grid and status bar update before the preview
            ' image is reset.
            Application.DoEvents()
            objMain.PicPrev.Visible = True
            objMain.PicPrev.Image = SetNoPreviewImage()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Repeated in Finally so the flag is True even if a control access above throws.
            blnSearchThread = True
        End Try
    End Sub

    ''' <summary>
    ''' Locks the main window while a search runs by disabling the menu bars and the task, file,
    ''' edit, thumbnail, save-search, recycle-bin, search and explorer buttons.
    ''' SearchMenuEnableDisable re-enables only the bars and the thumbnail, save-search,
    ''' recycle-bin, task, search and explorer buttons, so the task-edit and file-edit buttons
    ''' disabled here stay off.
    ''' </summary>
    Private Sub SearchMenuDisable()
        Try
            Dim blnEnable As Boolean
            blnEnable = False
            objMain.barFile.Enabled = blnEnable
            objMain.barEdit.Enabled = blnEnable
            objMain.barView.Enabled = blnEnable
            objMain.barTool.Enabled = blnEnable
            objMain.barHelp.Enabled = blnEnable

            ' blnEnable is fixed at False here, so this block always runs.
            If blnEnable = False Then
                objMain.tbtnNewTask.Enabled = blnEnable
                objMain.tbtnEditTask.Enabled = blnEnable
                objMain.tbtnDeleteTask.Enabled = blnEnable
                objMain.tbtnPriority.Enabled = blnEnable
                objMain.tbtnPriority.Enabled = blnEnable
                objMain.tbtnMarkDone.Enabled = blnEnable
                objMain.tbtnFileTask.Enabled = blnEnable
                objMain.tbtnNew.Enabled = blnEnable
                objMain.tbtnImport.Enabled = blnEnable
                objMain.tbtnScan.Enabled = blnEnable
                objMain.tbtnCut.Enabled = blnEnable
                objMain.tbtnCopy.Enabled = blnEnable
                objMain.tbtnPaste.Enabled = blnEnable
                objMain.tbtnDelete.Enabled = blnEnable
                objMain.tbtnthumbnails.Enabled = blnEnable
                objMain.tbtnSaveSearch.Enabled = blnEnable
            End If
            objMain.tbtnSaveSearch.Enabled = False
            objMain.tbtnRecycleBin.Enabled = blnEnable
            objMain.tbtnTask.Enabled = blnEnable
            objMain.tbtnSearch.Enabled = blnEnable
            objMain.tbtnExplorer.Enabled = blnEnable

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Full-text pass over the content index under strDocsLocation plus "Docs". Each hit not
    ''' already in dtSearchTab must pass the path scope, the advanced check, the Container filters
    ''' and the flag filter. A hit that passes becomes a grid row with name, size, dates, icon, tag,
    ''' ID, picture and flag columns.
    ''' </summary>
    Public Sub SearchForOnlyContent()
        Dim strInsertVerCheck As String = ""
        Dim intStatus As Integer
        Dim strFileExt As String
        Dim strFileName As String
        Dim intRow As Integer
        Try
            strContectSearch = strContectSearch.Replace("%", "")
            If cbkInsideFile.Checked = True And strContectSearch.ToString <> "" AndAlso strInsertVerCheck.ToString <> "" Then

            End If
            Dim blnAdvance As Boolean
            Dim ds As DataSet
            Dim objIndex As New ClsIndexing
            ds = New DataSet
            ' Index 0 asks for any word, 1 for all words and 2 for the exact phrase; any other
            ' index leaves ds as a new DataSet with no tables, so Tables(0) below throws into the
            ' Catch.
            Select Case rdoOption.SelectedIndex
                Case 0
                    ds = objIndex.GetContentSearch(txtSearchText.Text, strDocsLocation & "Docs", "Any")
                Case 1
                    ds = objIndex.GetContentSearch(txtSearchText.Text, strDocsLocation & "Docs", "All")
                Case 2
                    ds = objIndex.GetContentSearch(txtSearchText.Text, strDocsLocation & "Docs", "Exact")
            End Select
            If blnAllVersion = False Then
                If strInsertVerCheck.ToString <> "" Then
                    strInsertVerCheck = strInsertVerCheck.ToString & " AND (VERSIONFILE:0)"
                Else
                    strInsertVerCheck = "+(VERSIONFILE:0)"
                End If
            End If
            Dim strSearchArray As String()
            Dim rowsfound() As DataRow
            Dim rowsfoundNew As DataRow

            For intRow = 0 To ds.Tables(0).Rows.Count - 1
                ' Checked before each hit, so a stopped search keeps the rows already added.
                If blnSearchThread = True Then Exit For
                ReDim strSearchArray(10)
                ' Column 1 of a hit holds a file path whose base name is the file ID. GetPath with
                ' "N" returns a ">"-separated string. Slot 1 of its split is then overwritten with
                ' that ID so FillStringArrayFromDB can look it up.
                strSearchArray = GetPath(System.IO.Path.GetFileNameWithoutExtension(ds.Tables(0).Rows(intRow).Item(1).ToString), "N").Split(CType(">", Char))
                strSearchArray(1) = System.IO.Path.GetFileNameWithoutExtension(ds.Tables(0).Rows(intRow).Item(1).ToString)
                ' When strSearchPath(0) equals the root value tested here, every hit is in scope;
                ' otherwise slot 0 must contain strSearchPath(1), so a slot 0 of "Projects\Plans"
                ' passes for "Projects".
                If strSearchPath(0).ToString = "Docsvault" OrElse InStr(strSearchArray(0).ToString, strSearchPath(1).ToString) <> 0 Then
                    ' blnAdvance is True when no advanced search is set, or when
                    ' AdvanceSearchCheck accepts the file ID; a hit that fails an active advanced
                    ' search is dropped.
                    If blnAdvSearch = True AndAlso AdvanceSearchCheck(strSearchArray(1)) = True Then
                        blnAdvance = True
                    Else
                        If blnAdvSearch = False Then
                            blnAdvance = True
                        Else
                            blnAdvance = False
                        End If
                    End If

                    ' The ID column holds the file ID, so this finds a file already listed and
                    ' keeps it from being added twice.
                    rowsfound = dtSearchTab.Select("ID ='" & strSearchArray(1) & "'")

                    If blnAdvance = True And rowsfound.Length = 0 Then
                        ' A matching Container row rebuilds the array to 11 slots; when the
                        ' filters exclude the file the array keeps the split's length, and only 11
                        ' slots count as a match below.
                        FillStringArrayFromDB(strSearchArray)
                        If strSearchArray.Length = 11 Then
                            rowsfoundNew = dtSearchTab.NewRow()
                            rowsfoundNew.Item("Name") = strSearchArray(0)

                            Dim strDisplaySize As String
                            ' Converts bytes to whole KB with CInt's banker's rounding. 2560 bytes
                            ' is 2.5 and gives "2 KB", and 1536 is 1.5 and also gives "2 KB".
                            ' Anything of 512 bytes or fewer rounds to 0 and is shown as "1 KB".
                            strDisplaySize = CInt((Val(strSearchArray(7))) / 1024).ToString & " " & "KB"
                            If strDisplaySize = "0 KB" Then
                                rowsfoundNew.Item("Display Size") = "1 KB"
                            Else
                                rowsfoundNew.Item("Display Size") = strDisplaySize
                            End If

                            Dim Createddt, Modifieddt, Accesseddt As Date
                            ' Slot 2 holds the created date as yyyyMMdd text, cut into a
                            ' four-digit year, two-digit month and two-digit day.
                            If strSearchArray(2).Length = 8 Then
                                Createddt = New Date(strSearchArray(2).Substring(0, 4), strSearchArray(2).Substring(4, 2), strSearchArray(2).Substring(6))
                                rowsfoundNew.Item("Created Date") = Createddt

                            End If
                            ' Modified and accessed dates, checkout and description are filled
                            ' only when slot 8, the file ID, is ten characters long; otherwise
                            ' these columns stay unset.
                            If strSearchArray(8).Length = 10 Then
                                Modifieddt = New Date(strSearchArray(3).Substring(0, 4), strSearchArray(3).Substring(4, 2), strSearchArray(3).Substring(6))
                                rowsfoundNew.Item("Modified Date") = Modifieddt
                                Accesseddt = New Date(strSearchArray(4).Substring(0, 4), strSearchArray(4).Substring(4, 2), strSearchArray(4).Substring(6))
                                rowsfoundNew.Item("Accessed Date") = Accesseddt
                                rowsfoundNew.Item("Check Out") = strSearchArray(6)
                                rowsfoundNew.Item("Description") = strSearchArray(1)
                            End If

                            rowsfoundNew.Item("Path") = strSearchArray(5)
                            rowsfoundNew.Item("Version") = ""
                            rowsfoundNew.Item("Icon") = ""
                            strFileName = strSearchArray(0)
                            ' Slot 8 starting with "FD" marks a folder, which gets icon index 0
                            ' and tag "b"; a file gets tag "C" and an icon chosen by extension and
                            ' checkout state.
                            If strSearchArray(8).StartsWith("FD") = True Then
                                rowsfoundNew.Item("Icon") = 0
                            Else
                                strFileName = strSearchArray(0)
                                If InStr(strFileName, ".") <> 0 Then
                                    ' The extension keeps its dot and comes from the last dot:
                                    ' "report.v2.pdf" gives ".pdf"; a name with no dot is passed
                                    ' whole.
                                    strFileExt = strFileName.Substring(strFileName.LastIndexOf("."))
                                Else
                                    strFileExt = strFileName.ToString

                                End If


                                ' Status 0 means not checked out, 1 checked out by the current
                                ' user strUserId, 2 checked out by someone else; GetIconIDX gets
                                ' it together with the extension.
                                If strSearchArray(6) <> "" Then
                                    If strUserId = strSearchArray(6) Then
                                        intStatus = 1
                                    Else
                                        intStatus = 2
                                    End If
                                Else
                                    intStatus = 0
                                End If
                                rowsfoundNew.Item("Icon") = GetIconIDX(strFileExt, intStatus, False)

                            End If
                            ' Slot 9 holds the third element of the GetPath split, moved there by
                            ' FillStringArrayFromDB, and is shown as a percentage: "0.25" gives
                            ' "25%", an empty value "0%".
                            If strSearchArray(9) <> "" Then
                                rowsfoundNew.Item("Type") = CType(CType(strSearchArray(9), Double) * 100, String) & "%"
                            Else
                                rowsfoundNew.Item("Type") = CType(0, String) & "%"
                            End If
                            If strSearchArray(7) <> "" Then
                                rowsfoundNew.Item("Size") = CDbl(strSearchArray(7))
                            End If
                            If strSearchArray(8).StartsWith("FD") = True Then
                                rowsfoundNew.Item("Tag") = "b"
                            Else
                                rowsfoundNew.Item("Tag") = "C"
                            End If
                            rowsfoundNew.Item("ID") = strSearchArray(8)

                            rowsfoundNew.Item("thumbnail") = DBNull.Value
                            ' With thumbnail just set to DBNull, the Picture column takes the
                            ' large icon for the file's extension from getLargeIcon.
                            If rowsfoundNew.Item("thumbnail") IsNot DBNull.Value Then
                                Dim arrImage() As Byte = rowsfoundNew.Item("thumbnail")
                                Dim stmImage As New IO.MemoryStream(arrImage)
                                Dim Image_New As Image = New System.Drawing.Bitmap(stmImage)
                                rowsfoundNew.Item("Picture") = Image_New
                            Else
                                Dim fileExt As String = System.IO.Path.GetExtension(strFileName)
                                Dim iconImg As Image = getLargeIcon(fileExt)
                                rowsfoundNew.Item("Picture") = iconImg
                            End If
                            ' FillStringArrayFromDB sets slot 10 to "", so Notes is empty text for
                            ' rows built here.
                            If strSearchArray(10) IsNot Nothing Then
                                rowsfoundNew.Item("Notes") = strSearchArray(10)
                            Else
                                rowsfoundNew.Item("Notes") = ""
                            End If
                            ' With the flag filter on, a row is added only if a flag is assigned
                            ' to its file or folder ID; with it off, every row is added with
                            ' FLAGICON -1 and no flag name.
                            If cbkFlag.Checked = True Then 'Fill Flag Information
                                ' An empty strFlagName accepts any flag; if several flags match,
                                ' the last row read supplies the name and image ID.
                                If strFlagName = "" Then
                                    Dim intFlagImageID As Integer = -1
                                    Dim flagrdr As FirebirdSql.Data.FirebirdClient.FbDataReader
                                    ' Quotes in the ID are doubled so the value stays inside its
                                    ' SQL string literal.
                                    flagrdr = objDB.cmdExecuteReader("SELECT FLAGMASTER.FLGNAME, FLAGMASTER.FLAGIMAGEID " & _
                " FROM FLAGMASTER INNER JOIN FLAGASSIGN ON FLAGMASTER.FLAGID = FLAGASSIGN.FLAGID " & _
                " WHERE FLAGASSIGN.FileID='" & strSearchArray(8).Replace("'", "''") & "'" & _
                " or FLAGASSIGN.FOLDERID ='" & strSearchArray(8).Replace("'", "''") & "'")
                                    While flagrdr.Read
                                        intFlagImageID = flagrdr.Item(1)
                                        rowsfoundNew.Item("FLAGNAME") = flagrdr.Item(0)
                                    End While
                                    flagrdr.Close()
                                    If intFlagImageID <> -1 Then
                                        rowsfoundNew.Item("FLAGICON") = intFlagImageID
                                        dtSearchTab.Rows.Add(rowsfoundNew)
                                        Application.DoEvents()
                                    Else
                                        ' A row with no matching flag gets -1 but is never added
                                        ' to dtSearchTab.
                                        rowsfoundNew.Item("FLAGICON") = -1
                                    End If
                                Else
                                    ' A named flag narrows the join to FLGNAME equal to the
                                    ' trimmed strFlagName.
                                    Dim intFlagImageID As Integer = -1
                                    Dim flagrdr As FirebirdSql.Data.FirebirdClient.FbDataReader
                                    flagrdr = objDB.cmdExecuteReader("SELECT FLAGMASTER.FLGNAME, FLAGMASTER.FLAGIMAGEID " & _
                " FROM FLAGMASTER INNER JOIN FLAGASSIGN ON FLAGMASTER.FLAGID = FLAGASSIGN.FLAGID " & _
                " WHERE (FLAGASSIGN.FileID='" & strSearchArray(8).Replace("'", "''") & "'" & _
                " or FLAGASSIGN.FOLDERID ='" & strSearchArray(8).Replace("'", "''") & "') AND" & _
                " FLAGMASTER.FLGNAME ='" & strFlagName.Trim.Replace("'", "''") & "'")
                                    While flagrdr.Read
                                        intFlagImageID = flagrdr.Item(1)
                                        rowsfoundNew.Item("FLAGNAME") = flagrdr.Item(0)
                                    End While
                                    flagrdr.Close()
                                    If intFlagImageID <> -1 Then
                                        rowsfoundNew.Item("FLAGICON") = intFlagImageID
                                        dtSearchTab.Rows.Add(rowsfoundNew)
                                        Application.DoEvents()

                                    Else
                                        rowsfoundNew.Item("FLAGICON") = -1
                                    End If
                                End If
                            Else
                                rowsfoundNew.Item("FLAGICON") = -1
                                rowsfoundNew.Item("FLAGNAME") = DBNull.Value
                                dtSearchTab.Rows.Add(rowsfoundNew)
                                Application.DoEvents()
                            End If

                        End If
                    End If
                End If

                ' Lets queued window messages run after each hit so added rows show while the loop
                ' continues.
                Application.DoEvents()

            Next
            ds.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Replaces the split path array with the Container record for the file ID in slot 1. Only an
    ''' undeleted row (FILEDELETEFLAG 'N') that passes the date, size, owner and checkout filters
    ''' counts. Without such a row the array is left as passed in.
    ''' </summary>
    Private Sub FillStringArrayFromDB(ByRef strArray As String())
        Dim strWhrCond As String = ""
        Dim rdr As FirebirdSql.Data.FirebirdClient.FbDataReader = Nothing
        Try
            ' Date conditions use the column named by strDateCond. The days window is assigned
            ' later, so it replaces a from-through range whenever rdoDays is on index 0 or spnDays
            ' is above zero.
            If cbkDate.Checked = True Then 'For Date
                If rdoDate.SelectedIndex = 0 Then
                    ' Invariant MM/dd/yyyy text runs from the start of the From day to 23:59:59 of
                    ' the Through day, so both end days are included whole.
                    strWhrCond = "(" & strDateCond.ToString & " Between '" & CType(dtpFrom.EditValue, Date).ToString("MM/dd/yyyy 00:00:00", Globalization.CultureInfo.InvariantCulture) & "' AND '" & CType(dtpThrough.EditValue, Date).ToString("MM/dd/yyyy 23:59:59", Globalization.CultureInfo.InvariantCulture) & "')"
                End If
                If rdoDays.SelectedIndex = 0 Then
                    ' An spnDays of 7 gives a window from midnight seven days before now to
                    ' 23:59:59 today.
                    strWhrCond = "(" & strDateCond.ToString & " Between '" & DateAdd(DateInterval.Day, -(Convert.ToDouble(spnDays.Value)), DateTime.Now).ToString("MM/dd/yyyy 00:00:00", Globalization.CultureInfo.InvariantCulture) & "' and '" & DateTime.Now.ToString("MM/dd/yyyy 23:59:59", Globalization.CultureInfo.InvariantCulture) & "')"
                Else
                    If spnDays.Value > 0 Then
                        strWhrCond = "(" & strDateCond.ToString & " Between '" & DateAdd(DateInterval.Day, -(Convert.ToDouble(spnDays.Value)), DateTime.Now).ToString("MM/dd/yyyy 00:00:00", Globalization.CultureInfo.InvariantCulture) & "' and '" & DateTime.Now.ToString("MM/dd/yyyy 23:59:59", Globalization.CultureInfo.InvariantCulture) & "')"
                    End If
                End If
            End If

            If cbkSize.Checked = True Then
                ' spnSize is in KB, so 50 becomes FILESIZE >= 51200; a cmbSize text other than
                ' these two adds no size condition.
                If cmbSize.Text = "At Least" Then
                    If strWhrCond.ToString <> "" Then
                        strWhrCond = strWhrCond.ToString & " AND (FILESIZE >=" & Val(spnSize.Text) * 1024 & ")"
                    Else
                        strWhrCond = "(FILESIZE >=" & Val(spnSize.Text) * 1024 & ")"
                    End If
                ElseIf cmbSize.Text = "At Most" Then
                    If strWhrCond.ToString <> "" Then
                        strWhrCond = strWhrCond.ToString & " AND (FILESIZE <=" & Val(spnSize.Text) * 1024 & ")"
                    Else
                        strWhrCond = "(FILESIZE <=" & Val(spnSize.Text) * 1024 & ")"
                    End If
                End If
            End If
            ' Owner and checkout each add an exact, AND-joined match with quotes doubled.
            If strOwnerID.ToString <> "" Then
                If strWhrCond = "" Then
                    strWhrCond = "(OWNERID ='" & strOwnerID.ToString.Trim.Replace("'", "''") & "')"
                Else
                    strWhrCond = strWhrCond & " AND (OWNERID ='" & strOwnerID.ToString.Trim.Replace("'", "''") & "')"
                End If
            End If
            If strCheckoutby.ToString <> "" Then
                If strWhrCond = "" Then
                    strWhrCond = "(CHECKOUTBY ='" & strCheckoutby.ToString.Trim.Replace("'", "''") & "')"
                Else
                    strWhrCond = strWhrCond & " AND (CHECKOUTBY ='" & strCheckoutby.ToString.Trim.Replace("'", "''") & "')"
                End If
            End If
            If strWhrCond = "" Then
                ' Slot 1 must hold the file ID at this point; SearchForOnlyContent sets it before
                ' the call.
                rdr = objDB.cmdExecuteReader("Select * from Container where " & "Fileid ='" & strArray(1).Replace("'", "''") & "' AND FILEDELETEFLAG ='N'")
            Else
                rdr = objDB.cmdExecuteReader("Select * from Container where " & "Fileid ='" & strArray(1).Replace("'", "''") & "' AND FILEDELETEFLAG ='N' AND " & strWhrCond)

            End If

            ' Each pass moves values between slots, so this layout holds only when one row
            ' matches. Slot 0 is the file name, 1 the description, and 2 to 4 the created,
            ' modified and accessed dates as yyyyMMdd. Slot 5 is the path, 6 the checkout user or
            ' "", 7 the size or 0, 8 the file ID, 9 the old slot 2 and 10 "".
            While rdr.Read

                ' Preserve keeps slots 0 to 2 of the split so they can be moved before being
                ' overwritten.
                ReDim Preserve strArray(10)
                strArray(9) = strArray(2)
                strArray(2) = Format(rdr.Item("FILECREATEDDATE"), "yyyyMMdd")
                strArray(3) = Format(rdr.Item("FILEMODIFIEDDATE"), "yyyyMMdd")
                strArray(4) = Format(rdr.Item("FILEACCESSEDDATE"), "yyyyMMdd")
                strArray(5) = strArray(0)
                strArray(0) = rdr.Item("FileName")
                If IsDBNull(rdr.Item("CHECKOUTBY")) = True Then
                    strArray(6) = ""
                Else
                    strArray(6) = rdr.Item("CHECKOUTBY")
                End If

                If IsDBNull(rdr.Item("FILESIZE")) = False Then
                    strArray(7) = rdr.Item("FILESIZE")
                Else
                    strArray(7) = 0
                End If


                strArray(8) = strArray(1)
                strArray(10) = ""

                strArray(1) = rdr.Item("FileDesc")

            End While

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' rdr starts as Nothing, so a query that throws before returning a reader skips the
            ' close.
            If rdr IsNot Nothing Then rdr.Close()
        End Try
    End Sub

End Class
End Namespace
