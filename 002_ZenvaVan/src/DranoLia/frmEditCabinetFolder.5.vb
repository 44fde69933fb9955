' Saves edits made on the cabinet-folder properties form to the database and mirrors them in the
' main window. UpdateColoumnChoser sends the folder's column-chooser settings for the current user
' to stored procedures, then refreshes the cached entry for the folder and, when that folder is
' the selected tab, the tab page too. UpdateGeneral renames a file, folder or drawer, refusing a
' name already used beside it, then carries the new name, description and icon into the tree, the
' open tabs and the active grid. Both share module-level state such as strFileFolderID, drObj,
' objDB, objMain, arrParam and arrValue, and report failures through WriteLog and, when Show_Error
' is set, a message box.
Imports DranoLia.MainModule
Imports System.IO
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors.Controls

Namespace DranoLia
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Stores the column-chooser choice for strFileFolderID and then refreshes the main window;
    ''' errors are logged and swallowed, so callers get no failure signal.
    ''' </summary>
    Private Sub UpdateColoumnChoser()
        Dim iId As Integer
        Try
            ' The settings are written only when the property display box is ticked and blnCCSet
            ' is true; in every other case the folder's stored settings for this user are deleted
            ' instead.
            If ChkPropertyDisplay.Checked And blnCCSet Then
                If Me.gvAssgProp.RowCount > 0 Then
                    ' One stored-procedure call per grid row, with the order ID taken from the row
                    ' position, so row 0 is saved with order 1, row 1 with order 2, and so on.
                    For iId = 0 To Me.gvAssgProp.RowCount - 1
                        '-DeLeTe tHe OlD vALuE AnD InSeRt tHe CuRrEnT vALuE
                        arrParam = New ArrayList

                        arrParam.Add("APPSUBFOLDER")  '- ApplyToSubFolder
                        arrParam.Add("FLDID")         '- FolderID
                        arrParam.Add("PID")           '- PropertyID
                        arrParam.Add("ORDID")         '- OrderID
                        arrParam.Add("OWNERID")         '- OwnerID

                        arrValue = New ArrayList
                        If Me.chkSubFolder.Checked = True Then
                            arrValue.Add(1)
                        Else
                            arrValue.Add(0)
                        End If

                        arrValue.Add(strFileFolderID)
                        ' The property ID is whatever the grid's first column holds for this row.
                        arrValue.Add(Me.gvAssgProp.GetRowCellValue(iId, Me.gvAssgProp.Columns(0)))
                        arrValue.Add(iId + 1)
                        arrValue.Add(strUserId)

                        objDB.storeProcedureNonQuery("UPDATECOLOUMNCHOSER", arrParam, arrValue)
                    Next
                Else
                    ' With an empty grid, a single fixed entry with order 1 is saved, so the
                    ' folder still keeps one chooser row.
                    arrParam = New ArrayList

                    arrParam.Add("APPSUBFOLDER")  '- ApplyToSubFolder
                    arrParam.Add("FLDID")         '- FolderID
                    arrParam.Add("PID")           '- PropertyID
                    arrParam.Add("ORDID")         '- OrderID
                    arrParam.Add("OWNERID")         '-OwnerID

                    arrValue = New ArrayList
                    If Me.chkSubFolder.Checked = True Then
                        arrValue.Add(1)
                    Else
                        arrValue.Add(0)
                    End If

                    arrValue.Add(strFileFolderID)
                    arrValue.Add("DC0009")  '-DocumentTypeID
                    arrValue.Add(1)         '-OrderID
                    arrValue.Add(strUserId)

                    objDB.storeProcedureNonQuery("UPDATECOLOUMNCHOSER", arrParam, arrValue)
                End If
            Else
                ' The delete call always passes 0 for the subfolder flag, whatever chkSubFolder
                ' shows.
                arrParam = New ArrayList

                arrParam.Add("FLDID")
                arrParam.Add("OWNID")
                arrParam.Add("APPSUBFOLDER")  '- ApplyToSubFolder

                arrValue = New ArrayList

                arrValue.Add(strFileFolderID)
                arrValue.Add(strUserId)
                arrValue.Add(0)         '-SubFolder

                objDB.storeProcedureNonQuery("DELETE_COLOUMNCHOSER", arrParam, arrValue)
            End If

            ' Mid is 1-based and LastIndexOf 0-based, so the +2 starts just after the last
            ' backslash: a tag "C:\X\FD01" gives LastIndexOf 4, Mid from 6, "FD01". A tag with no
            ' backslash gives -1 + 2 = 1, the whole tag.
            If Microsoft.VisualBasic.Mid(objMain.tcMain.SelectedTabPage.Tag, objMain.tcMain.SelectedTabPage.Tag.ToString.LastIndexOf("\") + 2) = strFileFolderID Then
                EditHashTable(strFileFolderID, True)
                objMain.FillTabPage()
            Else
                EditHashTable(strFileFolderID, True)
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' arrParam and arrValue are shared fields, so they are cleared here even when a call
            ' failed.
            arrParam = Nothing
            arrValue = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Returns True after a rename has been saved and shown. It returns False on an exception, and
    ''' then also sets blnRollback. A rejected duplicate name exits early with the default False but
    ''' leaves blnRollback unchanged.
    ''' </summary>
    Private Function UpdateGeneral() As Boolean
        Try
            Dim stcrArr As String()
            Dim strDirectoryname As String
            Dim intii, intListview As Short
            ' The branch is chosen by the two-letter ID prefix: "FL" for files here, then "FD" or
            ' "DR" read from drObj("ID").
            If strFileFolderID.Substring(0, 2) = "FL" Then
                strDirectoryname = Path.GetDirectoryName(drObj("Path").ToString)
                ' The stored extension is kept. Typing "report" for "report.pdf" gives
                ' "report.pdf". Typing "a.txt" gives "a.txt.pdf". When the stored name has no
                ' extension, a typed extension is stripped.
                If Path.GetExtension(txtName.Text).Length = 0 Then
                    strFileName = txtName.Text & Path.GetExtension(drObj.Item("Name"))
                ElseIf Path.GetExtension(txtName.Text) <> Path.GetExtension(drObj("Name").ToString) Then
                    If Path.GetExtension(drObj("Name")) <> "" Then
                        strFileName = txtName.Text & Path.GetExtension(drObj.Item("Name"))
                    Else
                        strFileName = Path.GetFileNameWithoutExtension(txtName.Text.Trim)
                    End If
                Else
                    strFileName = txtName.Text
                End If
                ' The duplicate search covers undeleted files in the parent folder, whose ID is
                ' the last segment of the stored path's directory. Names are compared in upper
                ' case.
                If objDB.cmdExecuteScalar("Select count(*) from container where FOLDERID='" & Replace(Path.GetFileNameWithoutExtension(strDirectoryname), "'", "''") _
                                & "' and UPPER(FILENAME) ='" & Trim(strFileName.Replace("'", "''").ToUpper) & "' AND FILEDELETEFLAG ='N'", False) > 0 Then
                    ' A hit is accepted only when the name equals the stored name apart from case,
                    ' because the count then includes the item itself.
                    If strFileName.Trim.ToUpper <> drObj("Name").ToString.ToUpper Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A89") & " " & strFileName & " " & Message("A24"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' The typed name is restored, and the function leaves with False before
                        ' anything is written.
                        txtName.Text = drObj("Name")
                        Exit Function
                    End If
                End If
                ' Shortcut files keep their index flag and version note; other files are marked
                ' for reindexing and get the version note from txtVer.
                If Path.GetExtension(drObj("Name")).ToUpper = ".LNK" Then
                    objDB.cmdExecuteNonQuery("Update container set FILENAME ='" & Replace(strFileName.Trim(), "'", "''") & "',  FILEDESC ='" & Replace(txtDescr.Text.Trim(), "'", "''") & "', OWNERID ='" & Replace(strOwnID.ToString, "'", "''") & "'  where fileid='" & Replace(strFileFolderID, "'", "''") & "'", Nothing, Nothing)
                Else
                    objDB.cmdExecuteNonQuery("Update container set FILENAME ='" & Replace(strFileName.Trim(), "'", "''") & "',  FILEDESC ='" & Replace(txtDescr.Text.Trim(), "'", "''") & "', INDEXFLG='N',OWNERID ='" & Replace(strOwnID.ToString, "'", "''") & "',  versionnote ='" & Replace(txtVer.Text.Trim(), "'", "''") & "' where fileid='" & Replace(strFileFolderID, "'", "''") & "'", Nothing, Nothing)
                End If
                ' Only the last segment of the shown location is replaced by the new name.
                lblLoc.Text = System.IO.Path.GetDirectoryName(lblLoc.Text) & "\" & strFileName.Trim()
                ' This is a case-sensitive test of the raw textbox text, so a change of case alone
                ' still records a rename event.
                If drObj("Name") <> txtName.Text Then
                    AddEvent(strFileFolderID, AuditEvent.ObjectsRenamed, False)
                End If
                ' Kept with quotes doubled, which is why the drawer check below compares against
                ' both the raw and the doubled form.
                strOldObjectName = Replace(strFileName.ToString, "'", "''")
            ElseIf drObj("ID").ToString.Substring(0, 2) = "FD" Or drObj("ID").ToString.Substring(0, 2) = "DR" Then
                strFileName = txtName.Text.Trim
                strDirectoryname = Path.GetDirectoryName(drObj("Path").ToString)

                If drObj("ID").ToString.Substring(0, 2) = "FD" Then
                    ' Folder names must be unique among undeleted folders under the same
                    ' FOLDERHEADER, again compared in upper case.
                    If objDB.cmdExecuteScalar("Select count(*) from FOLDERSTRUCTURE where FOLDERHEADER='" & Replace(Path.GetFileNameWithoutExtension(strDirectoryname.ToString), "'", "''") _
                              & "' and UPPER(FOLDERNAME) ='" & Trim(strFileName.Replace("'", "''").ToUpper) & "' AND FOLDERDELETEFLAG ='N'", False) > 0 Then
                        If strFileName.Trim.ToUpper <> drObj("Name").ToString.ToUpper Then
                            stcrArr = {Message("A23"), " ", strFileName, " ", Message("A24")}
                            DevExpress.XtraEditors.XtraMessageBox.Show(String.Concat(stcrArr), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If
                    End If
                    ' Folder and drawer rows sharing this FOLDERID both take the new name and
                    ' description.
                    objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE SET FOLDERNAME ='" & Replace(strFileName, "'", "''") & "',FOLDERDESC ='" & Replace(txtDescr.Text.Trim(), "'", "''") & "',INDEXFLG='N',OWNERID='" & Replace(strOwnID, "'", "''") & "' WHERE FOLDERID='" & Replace(strFileFolderID, "'", "''") & "'", Nothing, Nothing)
                    objDB.cmdExecuteNonQuery("Update DRAWER SET DRAWERNAME ='" & Replace(strFileName.Trim(), "'", "''") & "', DRAWERDESC ='" & Replace(txtDescr.Text.Trim(), "'", "''") & "'  WHERE FOLDERID='" & Replace(strFileFolderID, "'", "''") & "'", Nothing, Nothing)

                    lblLoc.Text = System.IO.Path.GetDirectoryName(lblLoc.Text) & "\" & strFileName.Trim()

                    strOldObjectName = Replace(strFileName.ToString, "'", "''")
                End If
                If drObj("ID").ToString.Substring(0, 2) = "DR" Then
                    ' Drawers are checked across every drawer whose DRAWERID differs from the full
                    ' parent directory string, not just one folder.
                    If objDB.cmdExecuteScalar("Select count(*) from DRAWER where DRAWERID <> '" & Replace(strDirectoryname.ToString, "'", "''") _
                                & "' and UPPER(DRAWERNAME) ='" & Trim(strFileName.Replace("'", "''").ToUpper) & "'", False) > 0 Then
                        ' A hit is ignored when it is the drawer's own previous name, in either
                        ' quote form.
                        If strFileName.Trim.ToUpper <> strOldObjectName.ToString.Trim.ToUpper AndAlso strFileName.Trim.Replace("'", "''").ToUpper <> strOldObjectName.ToString.Trim.ToUpper Then
                            stcrArr = {Message("A22"), " ", strFileName, " ", Message("A24")}
                            DevExpress.XtraEditors.XtraMessageBox.Show(String.Concat(stcrArr), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If
                    End If

                    objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE SET FOLDERNAME ='" & Replace(strFileName, "'", "''") & "',FOLDERDESC ='" & Replace(txtDescr.Text.Trim(), "'", "''") & "',INDEXFLG='N',OWNERID='" & Replace(strOwnID, "'", "''") & "' WHERE FOLDERID='" & Replace(strFileFolderID, "'", "''") & "'", Nothing, Nothing)
                    objDB.cmdExecuteNonQuery("Update DRAWER SET DRAWERNAME ='" & Replace(strFileName.Trim(), "'", "''") & "', DRAWERDESC ='" & Replace(txtDescr.Text.Trim(), "'", "''") & "'  WHERE FOLDERID='" & Replace(strFileFolderID, "'", "''") & "'", Nothing, Nothing)

                    ' Stored icon IDs are offset by 21 from the picker index, so index 2 saves 23.
                    ' The same offset is applied to the tree and tab images below.
                    objDB.cmdExecuteNonQuery("Update DRAWER SET ICONID = " & Me.imgIcon.SelectedIndex + 21 & "  WHERE FOLDERID='" & Replace(strFileFolderID, "'", "''") & "'", Nothing, Nothing)
                    lblLoc.Text = System.IO.Path.GetDirectoryName(lblLoc.Text) & "\" & strFileName.Trim()

                    ' The preview picture uses the image list index without the offset.
                    pictFolfil.Image = imgDIcon.Images(Me.imgIcon.SelectedIndex)
                    strOldObjectName = Replace(strFileName.ToString, "'", "''")
                    '----------- New tree code--------------
                    Dim Nd As DevExpress.XtraTreeList.Nodes.TreeListNode = objMain.trvExplorer.FindNodeByFieldValue("Path", drObj("Path"))
                    ' The tree node is looked up by the stored path, so a drawer missing from the
                    ' tree is skipped silently.
                    If Nd IsNot Nothing Then
                        Nd.SetValue(0, strFileName.Trim())
                        Nd.StateImageIndex = Me.imgIcon.SelectedIndex + 21
                    End If
                    '----------- New tree code end--------------
                End If
            End If


            ' Each open tab is checked three ways: by ID to update its icon, by path to update its
            ' title, and by parent directory to refresh that parent's cached entry.
            For intii = 0 To objMain.tcMain.TabPages.Count - 1
                If strFileFolderID = objMain.tcMain.TabPages(intii).Tag Then
                    objMain.tcMain.TabPages(intii).ImageIndex = Me.imgIcon.SelectedIndex + 21
                End If
                If objMain.tcMain.TabPages(intii).Tag = drObj("Path") Then
                    objMain.tcMain.TabPages(intii).Text = strFileName.Trim()
                End If
                If objMain.tcMain.TabPages(intii).Tag = strDirectoryname Then
                    EditHashTable(Path.GetFileName(strDirectoryname), True)
                End If
            Next

            'rename from child
            If objMain.tcMain.SelectedTabPage.Tag = strDirectoryname Or objMain.tcMain.SelectedTabPage.Tag = "<Search>" Or objMain.tcMain.SelectedTabPage.Tag = "DV" Then
                ' Search and "DV" tabs scan from row 0; a parent-folder view starts at row 1, so
                ' its row 0 is never renamed.
                If objMain.tcMain.SelectedTabPage.Tag = "<Search>" Or objMain.tcMain.SelectedTabPage.Tag = "DV" Then
                    intListview = 0
                Else
                    intListview = 1
                End If

                For intii = intListview To objMain.gvActiveView.RowCount - 1
                    ' drObj still holds the old name, so rows are matched on it; only the first
                    ' match is updated before the loop exits.
                    If objMain.gvActiveView.GetRowCellValue(intii, "Name") = drObj.Item("Name") Then
                        objMain.gvActiveView.SetRowCellValue(intii, "Name", strFileName.Trim())
                        ' Redrawing thumbnails can take focus, so it is handed back to this form.
                        If blnthumbnail = True Then
                            objMain.ReDrawThumbnail()
                            Me.Focus()
                        End If
                        objMain.gvActiveView.SetRowCellValue(intii, "Description", txtDescr.Text.Trim())
                        If drObj("ID").ToString.Substring(0, 2) = "DR" Then
                            objMain.gvActiveView.SetRowCellValue(intii, "Icon", Me.imgIcon.SelectedIndex + 21)
                        End If

                        Exit For
                    End If
                Next

            End If
            ' For drawers, the folder picture box shows the newly chosen icon too.
            If drwr = "DR" Then
                pbxFolder.Image = pictFolfil.Image
            End If
            UpdateGeneral = True
            ' Clearing blnGeneral marks the general tab's changes as saved.
            blnGeneral = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
            ' blnRollback tells the caller to undo this save; it is set only here, not on the
            ' early duplicate-name exits.
            blnRollback = True
            UpdateGeneral = False
        End Try
    End Function

End Class
End Namespace
