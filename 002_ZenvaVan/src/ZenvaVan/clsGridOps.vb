Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.DirectoryServices
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Timers
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.Utils.Paint
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTabbedMdi
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports GdPicture
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraRichEdit
Imports ZenvaVan.clsEditors

Namespace ZenvaVan
Partial Public Class clsGrid
    ''' <summary>
    ''' Commits an in-place rename typed into either explorer view: gvExplorer when blnthumbnail is
    ''' False, lvexplorer otherwise, with the two branches following the same steps. The handler
    ''' acts only while both blnSearchThread and blnRename are True. It rejects empty, illegal,
    ''' unchanged or too-long names, then branches on the Tag of the tree's focused root node. Under
    ''' "DV" it checks for duplicates and updates FOLDERSTRUCTURE or CONTAINER, then records an
    ''' audit event and refreshes tab captions and the tree. Under "LC" it moves the directory or
    ''' file on disk and rewrites the tree and tab paths. blnApplied marks whether a change was
    ''' committed, so the Catch knows whether to restore strOldObjName; the Finally always clears
    ''' blnRename and makes the view read-only again.
    ''' </summary>
    Public Sub gvExplorer_CellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles lvexplorer.CellValueChanged, gvExplorer.CellValueChanged
        ' Becomes True once a database update has run or a disk move has succeeded; after that
        ' point a failure no longer reverts the Name cell.
        Dim blnApplied As Boolean = False
        Try
            ' Exit Try still passes through the Finally, so the rename flag and the view's
            ' editable state are reset even when nothing is renamed.
            If blnSearchThread = False Then
                Exit Try
            End If
            If blnRename Then
                ' The flag is cleared before any SetRowCellValue call below. Any CellValueChanged
                ' raised while it is False skips the whole rename block, so writing the name back
                ' cannot start a second rename.
                blnRename = False
                blnEnterOnRename = True
                Dim strNode As String
                Dim arrstrSplitString() As String
                ' blnthumbnail picks which view holds the edited row. The lvexplorer branch
                ' repeats this one but never touches InvertSelection.
                If blnthumbnail = False Then
                    ' The Name cell already holds the committed value. If that cell is Nothing,
                    ' the ToString call on the next line throws and the Catch restores the old
                    ' name.
                    strNode = gvExplorer.GetRowCellValue(e.RowHandle, "Name")
                    ' A blank or whitespace-only name is refused; SetFocusedValue writes
                    ' strOldObjName back into the focused cell.
                    If strNode.ToString.Trim = "" Then
                        XtraMessageBox.Show(Message("A98"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        gvExplorer.SetFocusedValue(objMain.strOldObjName)
                        gvExplorer.OptionsBehavior.Editable = False
                        gvExplorer.OptionsSelection.InvertSelection = False
                        Exit Sub
                    ElseIf Checkstring(e.Value.ToString, "\/:*?<>|" & Chr(34)) = True Or e.Value.ToString.StartsWith(".") = True Then
                        gvExplorer.SetFocusedValue(objMain.strOldObjName)
                        gvExplorer.OptionsBehavior.Editable = False
                        gvExplorer.OptionsSelection.InvertSelection = False
                        XtraMessageBox.Show(Message("A62") & vbNewLine & "\/:*?<>| ", CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    ElseIf objMain.strOldObjName.Trim = strNode.Trim Then
                        Exit Sub
                    Else
                        ' The first two characters of ID select what GetPath receives: "DR" rows
                        ' pass their Path value, all others pass their ID. The result is split on
                        ' '>' and element 1 is used, so a result without any '>' makes the index
                        ' throw into the Catch.
                        If gvExplorer.GetRowCellValue(e.RowHandle, "ID").ToString.Substring(0, 2) = "DR" Then
                            arrstrSplitString = GetPath(gvExplorer.GetRowCellValue(e.RowHandle, "Path"), "N").Split(New Char() {">"c})
                        Else
                            arrstrSplitString = GetPath(gvExplorer.GetRowCellValue(e.RowHandle, "ID"), "N").Split(New Char() {">"c})
                        End If
                        ' The prospective full path is measured: for a parent directory "C:\Docs"
                        ' (7 characters), a 248-character name gives 7 + 1 + 248 = 256 and passes,
                        ' while 249 characters gives 257 and is refused.
                        If (Path.GetDirectoryName(arrstrSplitString(1)) + "\" + strNode.ToString).ToString.Length > 256 Then
                            gvExplorer.SetFocusedValue(strNode.ToString.Trim)
                            gvExplorer.OptionsBehavior.Editable = False
                            gvExplorer.OptionsSelection.InvertSelection = False
                            XtraMessageBox.Show(Message("A99"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        ' Trailing dots are stripped and the cleaned name is written back to the
                        ' cell, so "Report.." becomes "Report" before any duplicate check or
                        ' update uses it.
                        If strNode.ToString.Trim.EndsWith(".") Then
                            strNode = strNode.ToString.TrimEnd(New Char() {"."c})
                            gvExplorer.SetRowCellValue(e.RowHandle, "Name", Trim(strNode))
                        End If
                        objMain.trvExplorer.FocusedNode.Expanded = True
                        ' The Tag of the focused node's root decides the storage: "DV" rows are
                        ' renamed through the database, "LC" rows through System.IO. Any other tag
                        ' leaves the row as edited with no further action.
                        Select Case objMain.trvExplorer.FocusedNode.RootNode.Tag
                            Case "DV"
                                ' "FD" rows take their folder id from the Path column rather than
                                ' from ID.
                                If gvExplorer.GetRowCellValue(e.RowHandle, "ID").substring(0, 2) = "FD" Then
                                    Dim sfolderid As String

                                    sfolderid = gvExplorer.GetRowCellValue(e.RowHandle, "Path")


                                    ' Takes the ten characters that end just before the last
                                    ' backslash. For "X\AB12345678\Sub" that gives "AB12345678". A
                                    ' last backslash at an index below 10 makes Substring throw
                                    ' into the Catch.
                                    sfolderid = sfolderid.Substring(sfolderid.LastIndexOf("\") - 10, 10)

                                    ' Counts sibling folders under the same FOLDERHEADER whose
                                    ' name matches case-insensitively (UPPER on both sides), with
                                    ' delete flag 'N' or 'Z', leaving out this folder's own ID.
                                    ' Single quotes in the name are doubled so it fits inside the
                                    ' SQL literal.
                                    If objDB.cmdExecuteScalar("Select count(*) from FOLDERSTRUCTURE where FOLDERHEADER='" & sfolderid.ToString & "' and UPPER(FOLDERNAME) ='" & Trim(strNode.Replace("'", "''").ToUpper) & "'" & " AND (FOLDERDELETEFLAG ='N' OR FOLDERDELETEFLAG='Z') and FOLDERID <> '" & gvExplorer.GetRowCellValue(e.RowHandle, "ID") & "'", False) > 0 Then
                                        ' The message shows the Name cell, which at this point
                                        ' still holds the newly typed name.
                                        XtraMessageBox.Show(Message("A23") & " " & gvExplorer.GetRowCellValue(e.RowHandle, "Name") & " " & Message("A24"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        gvExplorer.OptionsBehavior.Editable = False
                                        gvExplorer.OptionsSelection.InvertSelection = False
                                        ' Restores the previous name in the grid; the event this
                                        ' raises finds blnRename already False.
                                        gvExplorer.SetRowCellValue(e.RowHandle, "Name", Trim(objMain.strOldObjName))
                                        Exit Sub
                                    Else
                                        gvExplorer.OptionsBehavior.Editable = False
                                        gvExplorer.OptionsSelection.InvertSelection = False
                                        ' The grid is updated before the database. If the UPDATE
                                        ' throws, blnApplied is still False, so the Catch puts the
                                        ' old name back in the cell.
                                        gvExplorer.SetRowCellValue(e.RowHandle, "Name", Trim(strNode))
                                        ' Stores the new name along with FOLDERACCESSEDDATE, taken
                                        ' from GetServerDateTime and formatted as "MM-dd-yyyy
                                        ' HH:mm:ss", for the row whose FOLDERID equals the grid
                                        ' ID.
                                        objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FolderName ='" & Trim(strNode.Replace("'", "''")) & "'," & " FOLDERACCESSEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy HH:mm:ss") & "'" & "where FOLDERID='" & gvExplorer.GetRowCellValue(e.RowHandle, "ID") & "'", Nothing, Nothing, Nothing, Nothing)
                                    End If
                                ElseIf gvExplorer.GetRowCellValue(e.RowHandle, "ID").substring(0, 2) = "FL" Then
                                    ' "FL" rows derive their containing folder id from Path with
                                    ' the same ten-character slice used for "FD" rows.
                                    Dim sfolderid As String
                                    Dim strNewname As String
                                    sfolderid = gvExplorer.GetRowCellValue(e.RowHandle, "Path")

                                    sfolderid = sfolderid.Substring(sfolderid.LastIndexOf("\") - 10, 10)
                                    ' Builds the upper-cased, quote-doubled name used only for the
                                    ' duplicate check. With old "Plan.pdf": typed "Budget" gives
                                    ' "BUDGET.PDF" and typed "Budget.docx" gives
                                    ' "BUDGET.DOCX.PDF". With old "Notes": typed "Notes2.txt"
                                    ' gives "NOTES2".
                                    If Path.GetExtension(objMain.strOldObjName) = "" Then
                                        strNewname = Path.GetFileNameWithoutExtension(Trim(strNode.Replace("'", "''").ToUpper))
                                    ElseIf Path.GetExtension(Trim(strNode.Replace("'", "''").ToUpper)) <> Path.GetExtension(objMain.strOldObjName).ToUpper Then
                                        strNewname = Trim(strNode.Replace("'", "''").ToUpper) & Path.GetExtension(objMain.strOldObjName).ToUpper
                                    Else
                                        strNewname = Trim(strNode.Replace("'", "''").ToUpper)
                                    End If
                                    ' A change of case only, such as "plan.pdf" to "PLAN.PDF",
                                    ' matches the upper-cased old name and skips the duplicate
                                    ' lookup. The lookup below would otherwise count the file
                                    ' itself, because it does not exclude its own FILEID.
                                    If strNewname <> objMain.strOldObjName.ToUpper Then

                                        ' Looks for another live file (FILEDELETEFLAG 'N') in the
                                        ' same FOLDERID whose upper-cased name equals the
                                        ' candidate.
                                        If objDB.cmdExecuteScalar("Select count(*) from container where FOLDERID='" & sfolderid.ToString & "' and UPPER(FILENAME) ='" & strNewname & "' AND FILEDELETEFLAG ='N'", False) > 0 Then

                                            XtraMessageBox.Show(Message("A89") & " " & strNewname & " " & Message("A24"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)

                                            gvExplorer.OptionsBehavior.Editable = False
                                            gvExplorer.OptionsSelection.InvertSelection = False
                                            gvExplorer.SetRowCellValue(e.RowHandle, "Name", Trim(objMain.strOldObjName))
                                            Exit Sub
                                        End If
                                    End If
                                    ' Repeats the extension rule on the stored name but keeps the
                                    ' user's casing. With old "Plan.pdf", typed "Budget" is saved
                                    ' as "Budget.pdf"; with old "Notes", typed "Draft.txt" is
                                    ' saved as "Draft".
                                    If Path.GetExtension(objMain.strOldObjName) <> "" Then
                                        If Path.GetExtension(strNode.Trim).ToUpper <> Path.GetExtension(objMain.strOldObjName).ToUpper Then
                                            strNode = strNode.ToString.Trim + Path.GetExtension(objMain.strOldObjName)
                                        End If
                                    Else
                                        strNode = Path.GetFileNameWithoutExtension(strNode.ToString.Trim)
                                    End If
                                    gvExplorer.OptionsBehavior.Editable = False
                                    gvExplorer.OptionsSelection.InvertSelection = False
                                    gvExplorer.SetRowCellValue(e.RowHandle, "Name", Trim(strNode))
                                    ' Saves the final name and FILEACCESSEDDATE on the CONTAINER
                                    ' row whose FILEID equals the grid ID.
                                    objDB.cmdExecuteNonQuery("Update CONTAINER set FileName ='" & Trim(strNode.Replace("'", "''")) & "'," & " FILEACCESSEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy HH:mm:ss") & "'" & " where FILEID='" & gvExplorer.GetRowCellValue(e.RowHandle, "ID") & "'", Nothing, Nothing, Nothing, Nothing)
                                ElseIf gvExplorer.GetRowCellValue(e.RowHandle, "ID").substring(0, 2) = "DR" Then
                                    Dim sfolderid As String
                                    ' For "DR" rows the Path column is used directly as the folder
                                    ' id, with no slicing.
                                    sfolderid = gvExplorer.GetRowCellValue(e.RowHandle, "Path")
                                    ' The clash check covers only folders whose folderheader is
                                    ' null, other than this one. Unlike the "FD" check, it applies
                                    ' no delete-flag filter.
                                    If objDB.cmdExecuteScalar("Select count(*) from folderstructure where folderheader is null and folderid<>'" & sfolderid.ToString & "' and upper (foldername)='" & Trim(strNode.Replace("'", "''").ToUpper) & "'", False) > 0 Then
                                        XtraMessageBox.Show(Message("A22") & " " & gvExplorer.GetRowCellValue(e.RowHandle, "Name") & " " & Message("A24"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        gvExplorer.OptionsBehavior.Editable = False
                                        gvExplorer.OptionsSelection.InvertSelection = False

                                        gvExplorer.SetRowCellValue(e.RowHandle, "Name", Trim(objMain.strOldObjName))
                                        Exit Sub
                                    End If
                                    gvExplorer.OptionsBehavior.Editable = False
                                    gvExplorer.OptionsSelection.InvertSelection = False
                                    gvExplorer.SetRowCellValue(e.RowHandle, "Name", Trim(strNode))
                                    ' Only FOLDERNAME changes here; no accessed date is written
                                    ' for "DR" rows.
                                    objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FOLDERNAME ='" & Trim(strNode.Replace("'", "''")) & "' where folderid='" & sfolderid & "'", Nothing, Nothing, Nothing, Nothing)
                                End If
                                ' Set after whichever branch ran, including an ID whose prefix is
                                ' none of FD, FL or DR. From here on an exception leaves the grid
                                ' showing the new name.
                                blnApplied = True
                                ' Logs the rename against the row's ID through AddEvent with
                                ' AuditEvent.Renamed.
                                AddEvent(gvExplorer.GetRowCellValue(e.RowHandle, "ID"), AuditEvent.Renamed, 2)
                                Dim intcount As Short
                                ' Each open tab is checked twice. A tab whose Tag equals the row's
                                ' Path gets the new name as its caption. A tab whose Tag equals
                                ' the parent directory of that Path triggers EditHashTable with
                                ' the parent's last segment.
                                For intcount = 0 To objMain.tcmain.TabPages.Count - 1
                                    If objMain.tcmain.TabPages(intcount).Tag = gvExplorer.GetRowCellValue(e.RowHandle, "Path") Then
                                        objMain.tcmain.TabPages(intcount).Text = strNode
                                    End If
                                    If objMain.tcmain.TabPages(intcount).Tag = Path.GetDirectoryName(gvExplorer.GetRowCellValue(e.RowHandle, "Path")) Then
                                        EditHashTable(Path.GetFileName(Path.GetDirectoryName(gvExplorer.GetRowCellValue(e.RowHandle, "Path"))), True)
                                    End If
                                Next
                                ' Only folder rows ("DR" or "FD") appear in the tree. If
                                ' FindNodeByFieldValue finds no node, SetValue throws, and the
                                ' Catch leaves the name alone because blnApplied is already True.
                                If gvExplorer.GetRowCellValue(e.RowHandle, "ID").substring(0, 2) = "DR" Or gvExplorer.GetRowCellValue(e.RowHandle, "ID").substring(0, 2) = "FD" Then
                                    Dim nodRenamed As TreeListNode
                                    nodRenamed = objMain.trvExplorer.FindNodeByFieldValue("Path", gvExplorer.GetRowCellValue(e.RowHandle, "Path"))
                                    nodRenamed.SetValue(0, Trim(strNode))
                                End If


                            Case "LC"
                                ' The row's Tag column picks the file-system call: "b" rows go
                                ' through Directory.Move and "c" rows through File.Move. Other
                                ' tags do nothing.
                                Select Case gvExplorer.GetRowCellValue(e.RowHandle, "Tag")
                                    Case "b"

                                        Dim strpath As String
                                        Dim strnewfoldername As String
                                        strpath = gvExplorer.GetRowCellValue(e.RowHandle, "Path")
                                        ' The target stays in the same parent directory, for
                                        ' example "D:\A\Old" becomes "D:\A\New". No duplicate
                                        ' check precedes the move; Directory.Move throws when the
                                        ' destination exists, and the Catch reverts the name.
                                        strnewfoldername = Path.GetDirectoryName(strpath) & "\" & strNode

                                        ' The move comes first, so the grid's Path and ID are only
                                        ' rewritten once the disk actually holds the new name.
                                        System.IO.Directory.Move(strpath, strnewfoldername)
                                        blnApplied = True
                                        gvExplorer.SetRowCellValue(e.RowHandle, "Path", strnewfoldername)
                                        ' For these rows ID carries the bare item name, so it is
                                        ' replaced along with Path.
                                        gvExplorer.SetRowCellValue(e.RowHandle, "ID", strNode)

                                        Dim nodcurr As TreeListNode
                                        ' The lookup must use the old path, since the tree node
                                        ' still stores it at this point.
                                        nodcurr = objMain.trvExplorer.FindNodeByFieldValue("Path", strpath)
                                        If Not nodcurr Is Nothing Then
                                            ' The node's own Path is updated before
                                            ' RenameTreeListNodes is given the node with both the
                                            ' old and new paths.
                                            nodcurr("Path") = strnewfoldername
                                            RenameTreeListNodes(nodcurr, strpath, strnewfoldername)

                                            Dim intitr As Short
                                            For intitr = 0 To objMain.tcmain.TabPages.Count - 1 'Checking all the tabs in the tabcontrol..
                                                ' Tabs whose Tag starts with "<" are skipped. A tab
                                                ' with a Nothing Tag makes ToString throw, after
                                                ' blnApplied is already set.
                                                If objMain.tcmain.TabPages(intitr).Tag.ToString.StartsWith("<") = False Then
                                                    ' Only the tab showing exactly this folder gets a
                                                    ' new caption and Tag.
                                                    If objMain.tcmain.TabPages(intitr).Tag = strpath Then 'if it is found renaming the tab header.
                                                        objMain.tcmain.TabPages(intitr).Text = Trim(strNode)
                                                        objMain.tcmain.TabPages(intitr).Tag = strnewfoldername
                                                    ElseIf objMain.tcmain.TabPages(intitr).Tag.ToString.StartsWith(strpath & "\") Then
                                                        objMain.tcmain.TabPages(intitr).Tag = strnewfoldername & objMain.tcmain.TabPages(intitr).Tag.ToString.Substring(strpath.Length)
                                                    End If
                                                End If
                                            Next
                                            ' The tree caption is set last, after every path
                                            ' reference has moved to the new location.
                                            nodcurr.SetValue(0, Trim(strNode))
                                        End If
                                    Case "c"
                                        Dim strpathoffile As String
                                        Dim strnewfilename As String
                                        strpathoffile = gvExplorer.GetRowCellValue(e.RowHandle, "Path")
                                        strnewfilename = Path.GetDirectoryName(strpathoffile) & "\" & strNode
                                        ' When the old name has an extension and the typed one
                                        ' differs case-insensitively, the file's current extension
                                        ' is appended: with "a.txt", typed "b" becomes "b.txt" and
                                        ' "b.doc" becomes "b.doc.txt". When the old name has none,
                                        ' any typed extension is dropped.
                                        If Path.GetExtension(objMain.strOldObjName) <> "" Then
                                            If Path.GetExtension(strnewfilename).ToUpper <> Path.GetExtension(strpathoffile).ToUpper Then
                                                strnewfilename = strnewfilename.ToString.Trim + Path.GetExtension(strpathoffile)
                                            End If
                                        Else
                                            strNode = Path.GetFileNameWithoutExtension(strNode.ToString.Trim)
                                            strnewfilename = Path.GetDirectoryName(strpathoffile) & "\" & strNode
                                            ' Only the no-extension case writes the adjusted name
                                            ' back to the Name cell.
                                            gvExplorer.SetRowCellValue(e.RowHandle, "Name", Trim(strNode))
                                        End If
                                        ' File.Move throws if the destination already exists;
                                        ' blnApplied is still False then, so the Catch restores
                                        ' the old name.
                                        File.Move(strpathoffile, strnewfilename)
                                        blnApplied = True
                                        gvExplorer.SetRowCellValue(e.RowHandle, "Path", strnewfilename)
                                        ' The grid's Path and ID are updated only after a
                                        ' successful move, keeping them in step with the disk.
                                        gvExplorer.SetRowCellValue(e.RowHandle, "ID", strNode)
                                End Select

                        End Select
                    End If
                Else
                    ' The thumbnail view's rename follows the same order of checks as the grid
                    ' branch, applied to lvexplorer.
                    strNode = lvexplorer.GetRowCellValue(e.RowHandle, "Name")
                    ' Blank input restores strOldObjName through SetFocusedValue and closes the
                    ' editor without running any further check.
                    If strNode.ToString.Trim = "" Then
                        XtraMessageBox.Show(Message("A98"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        lvexplorer.SetFocusedValue(objMain.strOldObjName)
                        lvexplorer.OptionsBehavior.Editable = False
                        Exit Sub
                    ElseIf Checkstring(e.Value.ToString, "\/:*?<>|" & Chr(34)) = True Or e.Value.ToString.StartsWith(".") = True Then
                        lvexplorer.SetFocusedValue(objMain.strOldObjName)
                        lvexplorer.OptionsBehavior.Editable = False
                        XtraMessageBox.Show(Message("A62") & vbNewLine & "\/:*?<>| ", CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    ElseIf objMain.strOldObjName.Trim = strNode.Trim Then
                        Exit Sub
                    Else
                        ' As in the grid, "DR" rows resolve through Path and others through ID,
                        ' with index 1 of the '>'-split GetPath result supplying the directory.
                        If lvexplorer.GetRowCellValue(e.RowHandle, "ID").ToString.Substring(0, 2) = "DR" Then
                            arrstrSplitString = GetPath(lvexplorer.GetRowCellValue(e.RowHandle, "Path"), "N").Split(New Char() {">"c})
                        Else
                            arrstrSplitString = GetPath(lvexplorer.GetRowCellValue(e.RowHandle, "ID"), "N").Split(New Char() {">"c})
                        End If
                        ' The same 256-character ceiling applies to the parent directory plus "\"
                        ' plus the new name.
                        If (Path.GetDirectoryName(arrstrSplitString(1)) + "\" + strNode.ToString).ToString.Length > 256 Then
                            lvexplorer.SetFocusedValue(strNode.ToString.Trim)
                            lvexplorer.OptionsBehavior.Editable = False
                            XtraMessageBox.Show(Message("A99"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If

                        ' A name such as "Draft." is saved as "Draft", with the cell updated to
                        ' match.
                        If strNode.ToString.Trim.EndsWith(".") Then
                            strNode = strNode.ToString.TrimEnd(New Char() {"."c})
                            lvexplorer.SetRowCellValue(e.RowHandle, "Name", Trim(strNode))
                        End If

                        objMain.trvExplorer.FocusedNode.Expanded = True


                        ' The same root-Tag switch separates database-backed "DV" items from
                        ' disk-backed "LC" items.
                        Select Case objMain.trvExplorer.FocusedNode.RootNode.Tag
                            Case "DV"
                                If lvexplorer.GetRowCellValue(e.RowHandle, "ID").substring(0, 2) = "FD" Then
                                    Dim sfolderid As String

                                    sfolderid = lvexplorer.GetRowCellValue(e.RowHandle, "Path")


                                    ' For a Path of "Root\FOLDER0001\Item", the slice yields
                                    ' "FOLDER0001", which is then matched against FOLDERHEADER.
                                    sfolderid = sfolderid.Substring(sfolderid.LastIndexOf("\") - 10, 10)

                                    ' The new folder name must be unique among live siblings ('N'
                                    ' or 'Z' flag), ignoring case and leaving out this folder's
                                    ' own ID.
                                    If objDB.cmdExecuteScalar("Select count(*) from FOLDERSTRUCTURE where FOLDERHEADER='" & sfolderid.ToString & "' and UPPER(FOLDERNAME) ='" & Trim(strNode.Replace("'", "''").ToUpper) & "'" & " AND (FOLDERDELETEFLAG ='N' OR FOLDERDELETEFLAG='Z') and FOLDERID <> '" & lvexplorer.GetRowCellValue(e.RowHandle, "ID") & "'", False) > 0 Then
                                        XtraMessageBox.Show(Message("A23") & " " & lvexplorer.GetRowCellValue(e.RowHandle, "Name") & " " & Message("A24"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        lvexplorer.OptionsBehavior.Editable = False
                                        ' A clash writes the old name back to the row before
                                        ' leaving.
                                        lvexplorer.SetRowCellValue(e.RowHandle, "Name", Trim(objMain.strOldObjName))
                                        Exit Sub
                                    Else
                                        lvexplorer.OptionsBehavior.Editable = False
                                        lvexplorer.SetRowCellValue(e.RowHandle, "Name", Trim(strNode))
                                        ' The database row is changed only after the grid shows
                                        ' the new name. A failure here is reverted in the grid by
                                        ' the Catch, because blnApplied is still False.
                                        objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FolderName ='" & Trim(strNode.Replace("'", "''")) & "'," & " FOLDERACCESSEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy HH:mm:ss") & "'" & "where FOLDERID='" & lvexplorer.GetRowCellValue(e.RowHandle, "ID") & "'", Nothing, Nothing, Nothing, Nothing)
                                    End If
                                ElseIf lvexplorer.GetRowCellValue(e.RowHandle, "ID").substring(0, 2) = "FL" Then
                                    Dim sfolderid As String
                                    Dim strNewname As String
                                    sfolderid = lvexplorer.GetRowCellValue(e.RowHandle, "Path")

                                    ' The containing folder id for a file comes from the ten
                                    ' characters before the last backslash of its Path.
                                    sfolderid = sfolderid.Substring(sfolderid.LastIndexOf("\") - 10, 10)
                                    ' Mirrors the grid's candidate-name rule. With old "Scan.tif",
                                    ' typed "Scan2.png" becomes "SCAN2.PNG.TIF" for the lookup.
                                    If Path.GetExtension(objMain.strOldObjName) = "" Then
                                        strNewname = Path.GetFileNameWithoutExtension(Trim(strNode.Replace("'", "''").ToUpper))
                                    ElseIf Path.GetExtension(Trim(strNode.Replace("'", "''").ToUpper)) <> Path.GetExtension(objMain.strOldObjName).ToUpper Then
                                        strNewname = Trim(strNode.Replace("'", "''").ToUpper) & Path.GetExtension(objMain.strOldObjName).ToUpper
                                    Else
                                        strNewname = Trim(strNode.Replace("'", "''").ToUpper)
                                    End If
                                    ' A case-only change skips the lookup, which would otherwise
                                    ' count the file itself as a duplicate.
                                    If strNewname <> objMain.strOldObjName.ToUpper Then

                                        ' Only files with FILEDELETEFLAG 'N' in the same folder
                                        ' count as clashes.
                                        If objDB.cmdExecuteScalar("Select count(*) from container where FOLDERID='" & sfolderid.ToString & "' and UPPER(FILENAME) ='" & strNewname & "' AND FILEDELETEFLAG ='N'", False) > 0 Then

                                            XtraMessageBox.Show(Message("A89") & " " & strNewname & " " & Message("A24"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)

                                            lvexplorer.OptionsBehavior.Editable = False
                                            lvexplorer.SetRowCellValue(e.RowHandle, "Name", Trim(objMain.strOldObjName))
                                            Exit Sub
                                        End If
                                    End If
                                    ' The saved name keeps the old extension. With old "Scan.tif",
                                    ' typed "Scan2" is saved as "Scan2.tif".
                                    If Path.GetExtension(objMain.strOldObjName) <> "" Then
                                        If Path.GetExtension(strNode.Trim).ToUpper <> Path.GetExtension(objMain.strOldObjName).ToUpper Then
                                            strNode = strNode.ToString.Trim + Path.GetExtension(objMain.strOldObjName)
                                        End If
                                    Else
                                        strNode = Path.GetFileNameWithoutExtension(strNode.ToString.Trim)
                                    End If
                                    lvexplorer.OptionsBehavior.Editable = False
                                    lvexplorer.SetRowCellValue(e.RowHandle, "Name", Trim(strNode))
                                    ' The file's accessed date is set from GetServerDateTime
                                    ' together with the new name.
                                    objDB.cmdExecuteNonQuery("Update CONTAINER set FileName ='" & Trim(strNode.Replace("'", "''")) & "'," & " FILEACCESSEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy HH:mm:ss") & "'" & " where FILEID='" & lvexplorer.GetRowCellValue(e.RowHandle, "ID") & "'", Nothing, Nothing, Nothing, Nothing)
                                ElseIf lvexplorer.GetRowCellValue(e.RowHandle, "ID").substring(0, 2) = "DR" Then
                                    Dim sfolderid As String
                                    ' For "DR" rows the Path value is already the folder id and is
                                    ' used unchanged in both the lookup and the update.
                                    sfolderid = lvexplorer.GetRowCellValue(e.RowHandle, "Path")
                                    ' Uniqueness is checked only among folders with a null
                                    ' folderheader, regardless of delete flag.
                                    If objDB.cmdExecuteScalar("Select count(*) from folderstructure where folderheader is null and folderid<>'" & sfolderid.ToString & "' and upper (foldername)='" & Trim(strNode.Replace("'", "''").ToUpper) & "'", False) > 0 Then
                                        XtraMessageBox.Show(Message("A22") & " " & lvexplorer.GetRowCellValue(e.RowHandle, "Name") & " " & Message("A24"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        lvexplorer.OptionsBehavior.Editable = False

                                        lvexplorer.SetRowCellValue(e.RowHandle, "Name", Trim(objMain.strOldObjName))
                                        Exit Sub
                                    End If
                                    lvexplorer.OptionsBehavior.Editable = False
                                    lvexplorer.SetRowCellValue(e.RowHandle, "Name", Trim(strNode))
                                    objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FOLDERNAME ='" & Trim(strNode.Replace("'", "''")) & "' where folderid='" & sfolderid & "'", Nothing, Nothing, Nothing, Nothing)
                                End If
                                ' Whatever the ID prefix, the rename now counts as applied and is
                                ' not reverted on a later error.
                                blnApplied = True
                                AddEvent(lvexplorer.GetRowCellValue(e.RowHandle, "ID"), AuditEvent.Renamed, 2)
                                Dim intcount As Short
                                ' Captions follow the row's Path, and a tab showing the parent
                                ' folder has its cached entry refreshed through EditHashTable.
                                For intcount = 0 To objMain.tcmain.TabPages.Count - 1
                                    If objMain.tcmain.TabPages(intcount).Tag = lvexplorer.GetRowCellValue(e.RowHandle, "Path") Then
                                        objMain.tcmain.TabPages(intcount).Text = strNode
                                    End If
                                    If objMain.tcmain.TabPages(intcount).Tag = Path.GetDirectoryName(lvexplorer.GetRowCellValue(e.RowHandle, "Path")) Then
                                        EditHashTable(Path.GetFileName(Path.GetDirectoryName(lvexplorer.GetRowCellValue(e.RowHandle, "Path"))), True)
                                    End If
                                Next
                                ' For folder rows the tree node found by Path gets its first
                                ' column renamed; a missing node throws into the Catch.
                                If lvexplorer.GetRowCellValue(e.RowHandle, "ID").substring(0, 2) = "DR" Or lvexplorer.GetRowCellValue(e.RowHandle, "ID").substring(0, 2) = "FD" Then
                                    Dim nodRenamed As TreeListNode
                                    nodRenamed = objMain.trvExplorer.FindNodeByFieldValue("Path", lvexplorer.GetRowCellValue(e.RowHandle, "Path"))
                                    nodRenamed.SetValue(0, Trim(strNode))
                                End If


                            Case "LC"
                                Select Case lvexplorer.GetRowCellValue(e.RowHandle, "Tag")
                                    ' Renames a directory on disk under its current parent. A name
                                    ' already in use makes Directory.Move throw before anything
                                    ' else changes.
                                    Case "b"

                                        Dim strpath As String
                                        Dim strnewfoldername As String

                                        strpath = lvexplorer.GetRowCellValue(e.RowHandle, "Path")
                                        strnewfoldername = Path.GetDirectoryName(strpath) & "\" & strNode

                                        System.IO.Directory.Move(strpath, strnewfoldername)
                                        blnApplied = True
                                        lvexplorer.SetRowCellValue(e.RowHandle, "Path", strnewfoldername)
                                        ' The thumbnail row's ID holds the bare name, so it
                                        ' follows the rename.
                                        lvexplorer.SetRowCellValue(e.RowHandle, "ID", strNode)

                                        Dim nodcurr As TreeListNode
                                        ' The old path is the search key, because the node has not
                                        ' been updated yet.
                                        nodcurr = objMain.trvExplorer.FindNodeByFieldValue("Path", strpath)
                                        If Not nodcurr Is Nothing Then

                                            nodcurr("Path") = strnewfoldername
                                            RenameTreeListNodes(nodcurr, strpath, strnewfoldername)
                                            Dim intitr As Short
                                            ' Open tabs are retargeted: an exact match gets a new
                                            ' caption and Tag, and a descendant swaps its old
                                            ' prefix for the new one. Tags starting with "<" are
                                            ' left alone.
                                            For intitr = 0 To objMain.tcmain.TabPages.Count - 1 'Checking all the tabs in the tabcontrol..
                                                If objMain.tcmain.TabPages(intitr).Tag.ToString.StartsWith("<") = False Then
                                                    If objMain.tcmain.TabPages(intitr).Tag = strpath Then 'if it is found renaming the tab header.
                                                        objMain.tcmain.TabPages(intitr).Text = Trim(strNode)
                                                        objMain.tcmain.TabPages(intitr).Tag = strnewfoldername
                                                    ElseIf objMain.tcmain.TabPages(intitr).Tag.ToString.StartsWith(strpath & "\") Then
                                                        ' Substring(strpath.Length) keeps everything after
                                                        ' the old folder. For example, "D:\P\Q\R" with old
                                                        ' "D:\P\Q" and new "D:\P\Z" becomes "D:\P\Z\R".
                                                        objMain.tcmain.TabPages(intitr).Tag = strnewfoldername & objMain.tcmain.TabPages(intitr).Tag.ToString.Substring(strpath.Length)
                                                    End If
                                                End If
                                            Next
                                            nodcurr.SetValue(0, Trim(strNode))
                                        End If
                                    Case "c"
                                        Dim strpathoffile As String
                                        Dim strnewfilename As String
                                        strpathoffile = lvexplorer.GetRowCellValue(e.RowHandle, "Path")
                                        strnewfilename = Path.GetDirectoryName(strpathoffile) & "\" & strNode
                                        ' The extension test compares against the file's current
                                        ' path. A typed name with a different extension gets the
                                        ' current one appended, while an old name without an
                                        ' extension loses any typed extension.
                                        If Path.GetExtension(objMain.strOldObjName) <> "" Then
                                            If Path.GetExtension(strnewfilename).ToUpper <> Path.GetExtension(strpathoffile).ToUpper Then
                                                strnewfilename = strnewfilename.ToString.Trim + Path.GetExtension(strpathoffile)
                                            End If

                                        Else
                                            strNode = Path.GetFileNameWithoutExtension(strNode.ToString.Trim)
                                            strnewfilename = Path.GetDirectoryName(strpathoffile) & "\" & strNode
                                            lvexplorer.SetRowCellValue(e.RowHandle, "Name", Trim(strNode))

                                        End If
                                        ' The move is attempted last, so a failure leaves
                                        ' blnApplied False and the Catch puts the old name back.
                                        File.Move(strpathoffile, strnewfilename)
                                        blnApplied = True
                                        lvexplorer.SetRowCellValue(e.RowHandle, "Path", strnewfilename)
                                        lvexplorer.SetRowCellValue(e.RowHandle, "ID", strNode)
                                End Select

                        End Select
                    End If
                End If
            End If
        Catch ex As Exception
            ' Every failure is written to the log with its full exception text, including the
            ' stack.
            WriteLog(ex.ToString)
            ' The old name is restored only when nothing was committed; once a database update or
            ' disk move has happened, the grid keeps the new name.
            If Not blnApplied Then
                If blnthumbnail = True Then
                    lvexplorer.SetRowCellValue(e.RowHandle, "Name", Trim(objMain.strOldObjName))
                Else
                    gvExplorer.SetRowCellValue(e.RowHandle, "Name", Trim(objMain.strOldObjName))
                End If
            End If
            ' The full exception text is also shown to the user when show_error is True.
            If show_error Then MsgBox(ex.ToString)
        Finally
            ' Runs on every exit, including each Exit Sub inside the Try. Renaming must be
            ' re-armed by setting blnRename and making the view editable again before another edit
            ' is committed.
            blnRename = False
            If blnthumbnail = True Then
                lvexplorer.OptionsBehavior.Editable = False
            Else
                gvExplorer.OptionsBehavior.Editable = False
                gvExplorer.OptionsSelection.InvertSelection = False
            End If
        End Try
    End Sub

End Class
End Namespace
