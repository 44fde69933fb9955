Imports System.IO
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base


Namespace DranoLia
Partial Public Class clsGrid

    ''' <summary>
    ''' Handles an in-place rename in the explorer grid and applies it to the database rows or to
    ''' the disk, depending on the focused tree root. It runs only while blnRename is set, and it
    ''' clears that flag at entry and again in Finally, so the edit is processed once. Each check
    ''' runs before anything is changed. A rejected name is shown a message, put back to
    ''' objMain.strOldObjName, and the grid is made read-only again. The tree nodes and tab pages
    ''' that show the renamed item are then updated to match.
    ''' </summary>
    Public Sub gvExplorer_CellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvExplorer.CellValueChanged
        Dim strFolderStruct1() As String
        Dim strNewName As String
        Dim strFolderID As String
        Dim strFileID As String
        Dim strDrawerID As String
        Dim strDataToArchive As String
        Dim strNewPath As String
        Dim strOldPath As String
        Dim i As Short
        Dim tr As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim oNewtr As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim strPath As String
        Dim j As Short
        Dim blnApplied As Boolean = False
        Try
            ' Exit Sub inside the Try still runs Finally, so blnRename is cleared and the grid is
            ' made read-only even on this early exit.
            If blnSearchThread = False Then Exit Sub
            'SP-763
            If blnRename Then
                'END SP-763
                blnRename = False
                blnEnterOnRename = True
                ' The name is read back from the grid row rather than from e.Value. Later steps
                ' trim it, strip trailing dots and may add an extension to it.
                strNewName = gvExplorer.GetRowCellValue(e.RowHandle, "Name")
                ' Names that are blank or start with a dot are rejected, for example " " or
                ' ".config".
                If strNewName.ToString.Trim = "" Or strNewName.ToString.Trim().StartsWith(".") Then
                    XtraMessageBox.Show(Message("A98"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    gvExplorer.SetFocusedValue(objMain.strOldObjName)
                    gvExplorer.OptionsBehavior.Editable = False
                    gvExplorer.OptionsSelection.InvertSelection = False
                    Exit Sub
                End If

                ' The edited value is rejected when Checkstring returns True for it against the
                ' characters listed here, which are the ones that cannot appear in a Windows file
                ' name.
                If Checkstring(e.Value.ToString, "\/:*?<>|""") Then
                    gvExplorer.SetFocusedValue(objMain.strOldObjName)
                    gvExplorer.OptionsBehavior.Editable = False
                    gvExplorer.OptionsSelection.InvertSelection = False
                    XtraMessageBox.Show(Message("A62") & vbCrLf & "\/:*?<>| ", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' Names longer than 50 characters are rejected with a message, and the old name is
                ' restored.
                If strNewName.ToString.Length > 50 Then
                    strNewName = strNewName.ToString.Trim.Substring(0, 46) & Path.GetExtension(objMain.strOldObjName)
                    gvExplorer.SetFocusedValue(objMain.strOldObjName)
                    gvExplorer.OptionsBehavior.Editable = False
                    gvExplorer.OptionsSelection.InvertSelection = False
                    XtraMessageBox.Show(Message("A86"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                'SP-763
                'Optional when renaming a folder the user will click twice, it will raise the rename event two times. Make sure rename code runs only the first time.
                If objMain.strOldObjName.Trim() = strNewName.Trim() Then
                    ' Clicking twice on a folder can raise the event a second time. Because the
                    ' name then equals the old one after trimming, nothing is done again.
                    Exit Sub
                End If
                'SP-763 END**********************************************************


                If objMain.trvExplorer.FocusedNode.RootNode.Tag = "DV" Then
                    ' Rows whose ID starts with DR pass their Path column to GetPath, and all
                    ' others pass their ID. Only the second ">"-separated part of the result is
                    ' used, and only for the length check below.
                    If gvExplorer.GetRowCellValue(e.RowHandle, "ID").ToString.Substring(0, 2) = "DR" Then
                        strFolderStruct1 = GetPath(gvExplorer.GetRowCellValue(e.RowHandle, "Path"), "N").Split(">"c)
                    Else
                        strFolderStruct1 = GetPath(gvExplorer.GetRowCellValue(e.RowHandle, "ID"), "N").Split(">"c)
                    End If
                    strPath = strFolderStruct1(1)
                ElseIf objMain.trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                    strPath = gvExplorer.GetRowCellValue(e.RowHandle, "Path")
                End If

                ' The parent directory, a backslash and the new name together may be at most 250
                ' characters. With a 240-character parent, a name of more than 9 characters is
                ' refused.
                If (Path.GetDirectoryName(strPath) & "\" & strNewName.ToString).ToString.Length > 250 Then
                    gvExplorer.SetFocusedValue(objMain.strOldObjName)
                    gvExplorer.OptionsBehavior.Editable = False
                    gvExplorer.OptionsSelection.InvertSelection = False
                    XtraMessageBox.Show(Message("A99"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' Trailing dots are removed and the trimmed name is written back into the cell, so
                ' "notes..." becomes "notes".
                If strNewName.ToString.Trim.EndsWith(".") Then
                    strNewName = strNewName.ToString().TrimEnd(".")
                    gvExplorer.SetRowCellValue(e.RowHandle, "Name", Trim(strNewName))
                End If
                objMain.trvExplorer.FocusedNode.Expanded = True
                Select Case objMain.trvExplorer.FocusedNode.RootNode.Tag
                    Case "DV"
                        Select Case True
                            ' The ID prefix decides which table is updated. Select Case True runs
                            ' only the first matching case.
                            Case gvExplorer.GetRowCellValue(e.RowHandle, "ID").substring(0, 2) = "FD"
                                strFolderID = gvExplorer.GetRowCellValue(e.RowHandle, "Path")
                                ' The parent ID is the 10 characters just before the last
                                ' backslash in Path. For "X\ABCDEFGHIJ\K" the last backslash is at
                                ' index 12, so Substring(2, 10) gives "ABCDEFGHIJ".
                                strFolderID = strFolderID.Substring(strFolderID.LastIndexOf("\") - 10, 10)

                                ' Looks for a duplicate under the same parent by comparing
                                ' upper-cased names. It counts rows flagged N or Z and leaves out
                                ' this row's own FOLDERID.
                                If objDB.cmdExecuteScalar("Select count(*) from FOLDERSTRUCTURE where FOLDERHEADER='" & strFolderID.ToString & "' and UPPER(FOLDERNAME) ='" & Trim(strNewName.Replace("'", "''").ToUpper) & "'" & " AND (FOLDERDELETEFLAG ='N' OR FOLDERDELETEFLAG='Z') and FOLDERID <> '" & gvExplorer.GetRowCellValue(e.RowHandle, "ID") & "'", False) > 0 Then
                                    XtraMessageBox.Show(Message("A23") & " " & gvExplorer.GetRowCellValue(e.RowHandle, "Name") & " " & Message("A24"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    gvExplorer.OptionsBehavior.Editable = False
                                    gvExplorer.OptionsSelection.InvertSelection = False
                                    gvExplorer.SetRowCellValue(e.RowHandle, "Name", Trim(objMain.strOldObjName))
                                    Exit Sub
                                End If
                                gvExplorer.OptionsBehavior.Editable = False
                                gvExplorer.OptionsSelection.InvertSelection = False
                                ' The grid cell is set before the UPDATE runs. If the UPDATE
                                ' throws, blnApplied is still False, so the Catch block restores
                                ' the old name.
                                gvExplorer.SetRowCellValue(e.RowHandle, "Name", Trim(strNewName))
                                'Start SP-986
                                objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FolderName ='" & Trim(strNewName.Replace("'", "''")) & "'," & " FOLDERACCESSEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy HH:mm:ss") & "'," & " INDEXFLG='N' where FOLDERID='" & gvExplorer.GetRowCellValue(e.RowHandle, "ID") & "'", Nothing, Nothing)
                                ' Set only after the UPDATE succeeds. From here on the Catch block
                                ' leaves the new name showing in the grid.
                                blnApplied = True
                                'End SP-986

                            Case gvExplorer.GetRowCellValue(e.RowHandle, "ID").substring(0, 2) = "FL"
                                strDataToArchive = gvExplorer.GetRowCellValue(e.RowHandle, "Path")
                                ' The containing folder ID is taken from the 10 characters before
                                ' the last backslash, the same way as for folders.
                                strDataToArchive = strDataToArchive.Substring(strDataToArchive.LastIndexOf("\") - 10, 10)

                                'If user does not change the extension then we do not expect that he/she has deleted it
                                If Path.GetExtension(objMain.strOldObjName) = "" Then
                                    ' strFileID is the name used for the duplicate check. For old
                                    ' "report.pdf" and new "summary", the extensions differ, so it
                                    ' becomes "SUMMARY.PDF". If the old name had no extension, new
                                    ' "notes.txt" gives "NOTES". If the extension is unchanged,
                                    ' new "a.PDF" stays "A.PDF".
                                    strFileID = Trim(Path.GetFileNameWithoutExtension(strNewName.Trim).Replace("'", "''").ToUpper)
                                ElseIf Path.GetExtension(strNewName.Trim).ToUpper <> Path.GetExtension(objMain.strOldObjName).ToUpper Then
                                    strFileID = Trim(strNewName.Replace("'", "''").ToUpper) & Path.GetExtension(objMain.strOldObjName).ToUpper
                                Else
                                    strFileID = Trim(strNewName.Replace("'", "''").ToUpper)
                                End If
                                ' The duplicate check is skipped when the name differs from the
                                ' old one only in letter case.
                                If strFileID <> objMain.strOldObjName.ToUpper Then
                                    If objDB.cmdExecuteScalar("Select count(*) from container where FOLDERID='" & strDataToArchive.ToString & "' and UPPER(FILENAME) ='" & strFileID & "' AND FILEDELETEFLAG ='N'", False) > 0 Then
                                        XtraMessageBox.Show(Message("A89") & " " & strFileID & " " & Message("A24"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        gvExplorer.OptionsBehavior.Editable = False
                                        gvExplorer.OptionsSelection.InvertSelection = False
                                        gvExplorer.SetRowCellValue(e.RowHandle, "Name", Trim(objMain.strOldObjName))
                                        Exit Sub
                                    End If
                                End If
                                'If user renames a file and delete extension, append the extension back to it
                                If Path.GetExtension(objMain.strOldObjName) <> "" Then
                                    ' The old extension is appended whenever the typed one
                                    ' differs, so "summary" becomes "summary.pdf". If the old name
                                    ' had no extension, any extension that was typed is dropped.
                                    If Path.GetExtension(strNewName.Trim).ToUpper <> Path.GetExtension(objMain.strOldObjName).ToUpper Then
                                        strNewName = strNewName.ToString.Trim & Path.GetExtension(objMain.strOldObjName)
                                    End If
                                Else
                                    strNewName = Path.GetFileNameWithoutExtension(strNewName.ToString.Trim)
                                End If
                                gvExplorer.OptionsBehavior.Editable = False
                                gvExplorer.OptionsSelection.InvertSelection = False
                                gvExplorer.SetRowCellValue(e.RowHandle, "Name", Trim(strNewName))
                                'Start SP-986
                                objDB.cmdExecuteNonQuery("Update CONTAINER set FileName ='" & Trim(strNewName.Replace("'", "''")) & "'," & " FILEACCESSEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy HH:mm:ss") & "'," & " INDEXFLG='N' where FILEID='" & gvExplorer.GetRowCellValue(e.RowHandle, "ID") & "'", Nothing, Nothing)
                                ' The rename is written to the audit log through AddEvent only
                                ' after the CONTAINER update. The folder and drawer branches make
                                ' no such call.
                                blnApplied = True
                                'end

                                AddEvent(gvExplorer.GetRowCellValue(e.RowHandle, "ID"), AuditEvent.RenameDocument, False)

                            Case gvExplorer.GetRowCellValue(e.RowHandle, "ID").substring(0, 2) = "DR"
                                strDrawerID = gvExplorer.GetRowCellValue(e.RowHandle, "ID")

                                ' Drawer names must be unique across the whole DRAWER table,
                                ' compared in upper case and leaving out this drawer.
                                If objDB.cmdExecuteScalar("Select count(*) from DRAWER where DRAWERID <> '" & strDrawerID.ToString & "' and UPPER(DRAWERNAME) ='" & Trim(strNewName.Replace("'", "''").ToUpper) & "'", False) > 0 Then
                                    XtraMessageBox.Show(Message("A22") & " " & gvExplorer.GetRowCellValue(e.RowHandle, "Name") & " " & Message("A24"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    gvExplorer.OptionsBehavior.Editable = False
                                    gvExplorer.OptionsSelection.InvertSelection = False
                                    gvExplorer.SetRowCellValue(e.RowHandle, "Name", Trim(objMain.strOldObjName))
                                    Exit Sub
                                End If
                                gvExplorer.OptionsBehavior.Editable = False
                                gvExplorer.OptionsSelection.InvertSelection = False
                                gvExplorer.SetRowCellValue(e.RowHandle, "Name", Trim(strNewName))

                                'drawer name is changed in both drawer table and folderstructure table
                                objDB.cmdExecuteNonQuery("Update DRAWER set DRAWERNAME ='" & Trim(strNewName.Replace("'", "''")) & "' where DRAWERID='" & strDrawerID & "'", Nothing, Nothing)
                                ' blnApplied is set between the two updates. If the
                                ' FOLDERSTRUCTURE update fails, the grid keeps the new name while
                                ' only DRAWER has been changed.
                                blnApplied = True
                                ' Also renames the FOLDERSTRUCTURE rows whose FOLDERHEADER is this
                                ' drawer's ID.
                                objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FOLDERNAME ='" & Trim(strNewName.Replace("'", "''")) & "' where FOLDERHEADER='" & strDrawerID & "'", Nothing, Nothing)

                        End Select

                        ' Any tab page tagged with the row's Path gets the new name as its
                        ' caption. A tab page tagged with the parent directory is passed to
                        ' EditHashTable under that directory's name.
                        For i = 0 To objMain.tcMain.TabPages.Count - 1
                            If objMain.tcMain.TabPages.Item(i).Tag = gvExplorer.GetRowCellValue(e.RowHandle, "Path") Then
                                objMain.tcMain.TabPages.Item(i).Text = strNewName
                            End If

                            If objMain.tcMain.TabPages.Item(i).Tag = Path.GetDirectoryName(gvExplorer.GetRowCellValue(e.RowHandle, "Path")) Then
                                EditHashTable(Path.GetFileName(Path.GetDirectoryName(gvExplorer.GetRowCellValue(e.RowHandle, "Path"))), True)
                            End If
                        Next

                        ' The tree is looked up by the row's Path, and the name in column 0 is
                        ' updated only for DR and FD rows. Rows from the FL branch are not updated
                        ' in the tree here.
                        If (gvExplorer.GetRowCellValue(e.RowHandle, "ID").substring(0, 2) = "DR") Or (gvExplorer.GetRowCellValue(e.RowHandle, "ID").substring(0, 2) = "FD") Then
                            tr = objMain.trvExplorer.FindNodeByFieldValue("Path", gvExplorer.GetRowCellValue(e.RowHandle, "Path"))
                            tr.SetValue(0, Trim(strNewName))
                        End If

                    Case "LC"

                        ' Under the LC root the rename is applied to the file system. Rows tagged
                        ' b are moved as directories and rows tagged c as files.
                        Select Case gvExplorer.GetRowCellValue(e.RowHandle, "Tag")

                            Case "b"
                                'renaming folder
                                strOldPath = gvExplorer.GetRowCellValue(e.RowHandle, "Path")
                                ' The new path is the old path's parent plus the new name. For
                                ' example, "C:\A\Docs" renamed to "Notes" becomes "C:\A\Notes".
                                strNewPath = Path.GetDirectoryName(strOldPath) & "\" & strNewName
                                Directory.Move(strOldPath, strNewPath)
                                blnApplied = True
                                gvExplorer.SetRowCellValue(e.RowHandle, "Path", strNewPath)
                                gvExplorer.SetRowCellValue(e.RowHandle, "ID", strNewName)
                                ' The tree node is found by the old path. This lookup happens
                                ' before that node's Path field is overwritten on the next lines.
                                oNewtr = objMain.trvExplorer.FindNodeByFieldValue("Path", strOldPath)
                                If Not oNewtr Is Nothing Then
                                    oNewtr.Item("Path") = strNewPath
                                    ' The node itself gets its Path set directly, and
                                    ' RenameTreeListNodes rewrites the paths of all nodes below
                                    ' it.
                                    RenameTreeListNodes(oNewtr, strOldPath, strNewPath)
                                    For j = 0 To objMain.tcMain.TabPages.Count - 1
                                        ' Tab pages whose Tag starts with "<" are not file-system
                                        ' paths and are left alone.
                                        If Not objMain.tcMain.TabPages.Item(j).Tag.ToString.StartsWith("<") Then
                                            If objMain.tcMain.TabPages.Item(j).Tag = strOldPath Then
                                                objMain.tcMain.TabPages.Item(j).Text = Trim(strNewName)
                                                objMain.tcMain.TabPages.Item(j).Tag = strNewPath
                                            ElseIf objMain.tcMain.TabPages.Item(j).Tag.ToString.StartsWith(strOldPath & "\") Then
                                                ' The check uses the old path plus a backslash, so a
                                                ' sibling such as "C:\A\Docs2" is not treated as a
                                                ' child. "C:\A\Docs\Sub" is retagged as
                                                ' "C:\A\Notes\Sub".
                                                objMain.tcMain.TabPages.Item(j).Tag = Replace(objMain.tcMain.TabPages.Item(j).Tag, strOldPath, strNewPath)
                                            End If
                                        End If
                                    Next
                                    oNewtr.SetValue(0, Trim(strNewName))
                                End If

                            Case "c"
                                strOldPath = gvExplorer.GetRowCellValue(e.RowHandle, "Path")

                                ' For old path "C:\A\r.txt" and name "s", the extension "" differs
                                ' from ".TXT". The path becomes "C:\A\s.txt", and the grid shows
                                ' "s.txt".
                                strNewPath = Path.GetDirectoryName(strOldPath) & "\" & strNewName
                                If Path.GetExtension(objMain.strOldObjName) <> "" Then
                                    If Path.GetExtension(strNewPath).ToUpper <> Path.GetExtension(strOldPath).ToUpper Then
                                        strNewPath = strNewPath.ToString.Trim & Path.GetExtension(strOldPath)
                                        strNewName = Path.GetFileName(strNewPath)
                                        gvExplorer.SetRowCellValue(e.RowHandle, "Name", Trim(strNewName))
                                    End If
                                Else
                                    ' If the old file had no extension, any extension that was
                                    ' typed is stripped. The path is then rebuilt from the
                                    ' shortened name.
                                    strNewName = Path.GetFileNameWithoutExtension(strNewName.ToString.Trim)
                                    strNewPath = Path.GetDirectoryName(strOldPath) & "\" & strNewName
                                    gvExplorer.SetRowCellValue(e.RowHandle, "Name", Trim(strNewName))
                                End If
                                ' The grid's Name cell may already hold the adjusted name at this
                                ' point. If the move throws, the Catch block restores the old name
                                ' because blnApplied is still False.
                                File.Move(strOldPath, strNewPath)
                                blnApplied = True
                                gvExplorer.SetRowCellValue(e.RowHandle, "Path", strNewPath)
                                gvExplorer.SetRowCellValue(e.RowHandle, "ID", strNewName)
                        End Select

                End Select
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            ' The old name is restored only when no database write or disk move has succeeded.
            ' Otherwise the grid would show a name that does not match what was stored.
            If Not blnApplied Then gvExplorer.SetRowCellValue(e.RowHandle, "Name", Trim(objMain.strOldObjName))
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        Finally
            ' Runs on every exit path, so the grid never stays editable or in inverted-selection
            ' mode after an edit.
            blnRename = False
            gvExplorer.OptionsBehavior.Editable = False
            gvExplorer.OptionsSelection.InvertSelection = False
        End Try
    End Sub

    ''' <summary>
    ''' Walks the subtree depth-first and rewrites the Path field of every descendant, not of
    ''' parentNode itself, by replacing strOldPath with strNewPath. A Nothing parent does nothing.
    ''' Any exception is logged and, when Show_Error is set, also shown.
    ''' </summary>
    Public Function RenameTreeListNodes(ByVal parentNode As TreeListNode, ByVal strOldPath As String, ByVal strNewPath As String)

        Dim node As TreeListNode
        Try
            If Not parentNode Is Nothing Then
                For Each node In parentNode.Nodes
                    ' The child's path is rewritten before the method recurses into it, so
                    ' grandchildren are handled the same way at the next level.
                    node.Item("Path") = Replace(node.Item("Path"), strOldPath, strNewPath)
                    RenameTreeListNodes(node, strOldPath, strNewPath)
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Function

End Class
End Namespace
