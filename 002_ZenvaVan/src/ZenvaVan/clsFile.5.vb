' Pastes or drops files and folders onto the currently selected destination folder. There are
' three targets: the search tab, the tree whose root tag begins "LC" (plain file-system folders),
' and the tree whose root tag begins "DV". The destination comes from the focused tree node, or
' from the focused grid row's Path cell when the grid was clicked. Windows file-drop data on the
' clipboard goes through the frmAddFileFolder import dialog. Items cut, copied or dragged inside
' the application are checked one by one and then sent through UploadFile, or through shell
' copy/move or Export for a local target. The method works entirely on shared module state
' (blnDragOrCopy, strCutorCopy, arrCutCopyList, arrDragDropList, copyStr, CutNode), which the cut,
' copy and drag handlers must fill before calling it.
#Region "Imports"
Imports System
Imports System.Data
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Columns
Imports System.IO
Imports GalbeRio.ModMain
Imports System.Collections
Imports DevExpress.XtraGrid
Imports System.Configuration.Install

#End Region

Namespace ZenvaVan
Partial Public Class clsFile
#Region "Paste Export:"
    ''' <summary>
    ''' Returns True when the paste was carried out and False when it was refused, when UploadFile
    ''' failed, or when an exception occurred. Each Exit Function also leaves the default False,
    ''' which the Finally block reads back to decide whether to refill the tab page.
    ''' </summary>
    Public Shared Function FilePaste() As Boolean

        ' Collects the source entries. It is later pointed at arrDragDropList or arrCutCopyList
        ' themselves rather than a copy, so clearing those shared lists also empties arrList.
        Dim arrList As New ArrayList
        Dim ddObject As New DataObject
        Dim impFolder As String
        Try
            MainModule.WaitCursor()
            blnImport = False

            'If dragging folder from local and pasting to in DV then proceed for export               

            'Getting correct folderpath
            If Not blnClickOnGrid Then
                ' With no grid click, the destination path is the second column value of the
                ' focused tree node.
                strFolderHeaderIDPath = objMain.trvExplorer.FocusedNode.Item(1)
            ElseIf Not IsDBNull(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path"))) Then
                ' A grid click takes the destination from the focused row's Path cell. A DBNull
                ' cell ends the method silently with False.
                strFolderHeaderIDPath = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path"))
            Else
                Exit Function
            End If

            ' The search tab is recognised by its Tag "<Search>". This branch applies the same
            ' checks as the "DV" branch further down and then returns, so the root-tag test below
            ' is never reached for it.
            If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                ' blnOuttoIn marks a transfer from outside the application. It is held False
                ' unless a clipboard file drop is being imported.
                blnOuttoIn = False
                ' The last segment of the destination path is the folder's ID; for example,
                ' "X\Y\Z" gives "Z". That folder must still exist, otherwise message A44 is shown
                ' and False is returned.
                If Not IsFileFolderExist(IO.Path.GetFileNameWithoutExtension(strFolderHeaderIDPath)) Then
                    XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Function
                End If


                ' A drag that was flagged through blnDragRight is rejected once, and the flag is
                ' cleared so that the next attempt is not blocked.
                If blnDragOrCopy AndAlso blnDragRight Then
                    blnDragRight = False
                    Return False
                End If

                ' The NEWFILE right is checked against the destination's own ID, which is the part
                ' after the last backslash or the whole path when there is none. The same ID goes
                ' into strFolderHeaderID for the folder query below.
                If InStr(strFolderHeaderIDPath.ToString, "\") Then
                    If Not FileFolderRight(strSecurityID, strOwnerId, RIGHT.NEWFILE, strFolderHeaderIDPath.ToString().Substring(strFolderHeaderIDPath.ToString().LastIndexOf("\") + 1), Nothing) Then
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return False
                    End If
                    strFolderHeaderID = strFolderHeaderIDPath.ToString().Substring(strFolderHeaderIDPath.ToString().LastIndexOf("\") + 1)
                Else
                    If Not FileFolderRight(strSecurityID, strOwnerId, RIGHT.NEWFILE, strFolderHeaderIDPath.ToString(), Nothing) Then
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return False
                    End If
                    strFolderHeaderID = strFolderHeaderIDPath.ToString()
                End If

                ' A clipboard paste, as opposed to a drag, looks for Windows file-drop data first.
                ' Without file-drop data it falls through to the cut/copy list handling further
                ' down.
                If Not blnDragOrCopy Then

                    'check dataobject contains a filedroplist
                    ddObject = Clipboard.GetDataObject

                    ' File-drop data means paths from the Windows shell rather than items of this
                    ' application, so they go through the import dialog instead of UploadFile.
                    If ddObject.GetDataPresent(DataFormats.FileDrop) Then
                        Dim arrFileList As String()
                        blnOuttoIn = True
                        arrFileList = ddObject.GetData(DataFormats.FileDrop)


                        ' A single entry that is a bare drive root is refused with message A299.
                        ' For example, "D:\" has length 3, Substring(1) is ":\" and it ends in
                        ' "\". It must also not start with "FD", "FL" or "DR", and IsDrive1 must
                        ' accept it.
                        If (arrFileList.Length = 1) AndAlso (Len(arrFileList(0).ToString) = 3 AndAlso arrFileList(0).Substring(1).StartsWith(":") AndAlso arrFileList(0).EndsWith("\") _
                        AndAlso Not arrFileList(0).StartsWith("FD") AndAlso Not arrFileList(0).StartsWith("FL") AndAlso Not arrFileList(0).StartsWith("DR") AndAlso IsDrive1(arrFileList(0).ToString)) Then
                            XtraMessageBox.Show(Message("A299"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            blnOuttoIn = False
                            Return False
                        End If

                        'for Multiple File
                        For Each PasteFile As String In arrFileList
                            arrList.Add(PasteFile)
                        Next

                        'set performtype to Export for foldercontent loading
                        frmImport = New frmAddFileFolder(strFolderHeaderIDPath.ToString(), False)
                        frmImport.GET_PROFILE_SECTION()
                        'getting the folderpath length so that only complete folderpath(as folder name) need to be disapear not only last char of the folderpath
                        frmImport.intFolderPathLength = CType(arrList.Item(0).ToString().LastIndexOf("\"), Short)

                        ' The dialog receives the entries twice: once as the list to display, and
                        ' once in arrImpFilesFolders for the import it performs.
                        frmImport.AddFileFolder(arrList, Nothing)
                        'add arraylist which is used for importing and also intialize the array.
                        frmImport.arrImpFilesFolders.AddRange(arrList)
                        ' blnActivate stays True only while the modal import dialog is open.
                        blnActivate = True
                        ' arrNotDeleted is emptied before the dialog so that afterwards it holds
                        ' only entries from this import. For a Cut, every source path not in it is
                        ' removed from disk.
                        arrNotDeleted.Clear()
                        If frmImport.ShowDialog() = Windows.Forms.DialogResult.OK Then

                            If strCutorCopy = "Cut" Then

                                'delete firm local computer
                                If arrNotDeleted.Count > 0 Then
                                    ' Only the sources that the import did not list in
                                    ' arrNotDeleted are deleted. Folders are checked before files,
                                    ' so a path that exists as neither is skipped.
                                    For Each impFolder In arrList
                                        If Not arrNotDeleted.Contains(impFolder) Then

                                            If Directory.Exists(impFolder) Then
                                                DeleteFolder(impFolder)
                                            ElseIf File.Exists(impFolder) Then
                                                DeleteFile(impFolder)
                                            End If
                                        End If
                                    Next
                                Else
                                    For Each impFolder In arrList
                                        If Directory.Exists(impFolder) Then
                                            DeleteFolder(impFolder)
                                        ElseIf File.Exists(impFolder) Then
                                            DeleteFile(impFolder)
                                        End If
                                    Next
                                End If


                                ' The node the items were cut from is refreshed so that the
                                ' deleted sources disappear from the local view.
                                RefreshLocalComputer(CutNode)
                            End If
                        End If
                        blnActivate = False
                        ' The tree is refreshed and True is returned whatever the dialog result,
                        ' so a cancelled import still counts as a handled paste.
                        objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                        frmImport.Dispose()
                        blnOuttoIn = False
                        Return True

                    End If
                ElseIf blnDragOrCopy AndAlso copyStr(0) IsNot Nothing Then
                    strCutorCopy = ""
                    For Each impFolder In copyStr
                        arrList.Add(impFolder)
                    Next

                    'set performtype to Export for foldercontent loading
                    frmImport = New frmAddFileFolder(strFolderHeaderIDPath.ToString(), False)
                    frmImport.GET_PROFILE_SECTION()
                    'getting the folderpath length so that only complete folderpath(as folder name) need to be disapear not only last char of the folderpath
                    frmImport.intFolderPathLength = CType(arrList.Item(0).ToString().LastIndexOf("\"), Short)

                    frmImport.AddFileFolder(arrList, Nothing)
                    'add arraylist which is used for importing and also intialize the array.
                    frmImport.arrImpFilesFolders.AddRange(arrList)
                    blnActivate = True
                    ' The dialog result is not inspected on this path; the method returns True
                    ' either way.
                    frmImport.ShowDialog()
                    blnActivate = False
                    frmImport.Dispose()
                    objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                    Return True
                End If


                ' Remaining case: items of this application that were dragged (arrDragDropList) or
                ' cut/copied (arrCutCopyList), including a clipboard paste that had no file-drop
                ' data.
                If blnDragOrCopy Then
                    arrList = arrDragDropList
                Else
                    arrList = arrCutCopyList
                End If

                dsFile = Schema_dataset()
                ' The destination folder's row is loaded into the "DestinationFolder" table of a
                ' fresh dsFile. Single quotes in the ID are doubled so the ID can sit inside the
                ' SQL string literal.
                objDB.cmdDataset("select folderid,securityid,auditid,profileid from folderstructure where folderid='" & strFolderHeaderID.Replace("'", "''") & "'", dsFile, "DestinationFolder")
                For x As Short = 0 To arrList.Count - 1

                    Dim strFileFolder As String

                    ' An entry with a backslash is a path whose last segment is the item's ID, and
                    ' that item must still exist. A missing item shows A44 and stops the loop, but
                    ' processing continues with the upload below.
                    If InStr(arrList(x).ToString(), "\") Then
                        strFileFolder = arrList(x).ToString().Substring(arrList(x).ToString().LastIndexOf("\") + 1)

                        If Not IsFileFolderExist(strFileFolder) Then
                            XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit For
                        End If

                        ' The first two characters of the ID choose the handling: "FL" for a file
                        ' and "FD" for a folder. An ID shorter than two characters makes Substring
                        ' throw, which ends in the Catch block.
                        If strFileFolder.ToString().Substring(0, 2) = "FL" Then
                            ' GetPath returns two paths joined by ">", or "False" in the first
                            ' part when it finds nothing. Only the first ten characters of the ID
                            ' are looked up here.
                            Dim dtTable As String() = GetPath((strFileFolder.ToString.Substring(0, 10)), "N").Split(">")
                            If dtTable(0) <> "False" Then
                                ' Pasting a file into the folder it already lives in is refused.
                                ' For example, a first part of "X\Y\Z" has the parent "X\Y"; if
                                ' that equals the destination path, message A58, the file's name
                                ' and A59 are shown and the method returns False.
                                If dtTable(0).Substring(0, dtTable(0).LastIndexOf("\")) = strFolderHeaderIDPath.ToString() Then
                                    XtraMessageBox.Show(Message("A58") & dtTable(1).ToString().Substring(dtTable(1).LastIndexOf("\") + 1) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Return False
                                Else
                                    If InStr(dtTable.ToString(), ".") Then
                                        ' The file ID, its path and the literal "\File" are handed
                                        ' to FillContainer, which collects the item for
                                        ' UploadFile.
                                        FillContainer(strFileFolder.ToString(), dtTable(0).ToString(), "\File", "")
                                    Else
                                        FillContainer(strFileFolder.ToString(), dtTable(0).ToString(), "\File", "")
                                    End If
                                End If
                            End If

                        ElseIf strFileFolder.ToString().Substring(0, 2) = "FD" Then
                            ' For a folder the whole ID is looked up. Its path is then checked
                            ' against the destination in two ways before anything is gathered.
                            Dim arrTable As String() = GetPath(strFileFolder.ToString(), "N").Split(">")
                            If arrTable(0) <> "False" Then
                                ' Dropping a folder back into its own parent is refused with A59.
                                If strFolderHeaderIDPath.ToString() = IO.Path.GetDirectoryName(arrTable(0).ToString()) Then
                                    XtraMessageBox.Show(Message("A58") & arrTable(1).ToString().Substring(arrTable(1).LastIndexOf("\") + 1) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Return False
                                ElseIf arrTable(0).ToString() <> "False" AndAlso InStr(strFolderHeaderIDPath.ToString(), arrTable(0).ToString()) Then
                                    XtraMessageBox.Show(Message("A58") & arrTable(1).ToString().Substring(arrTable(1).LastIndexOf("\") + 1) & Message("A60"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Return False
                                End If

                                ' The third argument keeps the leading backslash of the last
                                ' display segment; for example, "X\Y\Name" gives "\Name". The
                                ' fourth argument is the folder ID with a backslash prefixed.
                                GetFolderFile(strFileFolder.ToString(), arrList(x).ToString(), arrTable(1).Substring(arrTable(1).LastIndexOf("\")), "\" & strFileFolder.ToString())
                            End If
                        End If
                    Else
                        ' An entry with no backslash is itself the ID. It gets the same parent and
                        ' nesting checks as a folder, but no existence check comes first.
                        strFileFolder = arrList(x).ToString()
                        Dim arrTable As String() = GetPath(strFileFolder.ToString(), "N").Split(">")
                        If strFolderHeaderIDPath.ToString() = IO.Path.GetDirectoryName(arrTable(0).ToString()) Then
                            XtraMessageBox.Show(Message("A58") & arrTable(1).ToString().Substring(arrTable(1).LastIndexOf("\") + 1) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        ElseIf arrTable(0).ToString() <> "False" AndAlso InStr(strFolderHeaderIDPath.ToString(), arrTable(0).ToString()) Then
                            XtraMessageBox.Show(Message("A58") & arrTable(1).ToString().Substring(arrTable(1).LastIndexOf("\") + 1) & Message("A60"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        End If

                        GetFolderFile(strFileFolder.ToString(), arrList(x).ToString(), arrTable(1).Substring(arrTable(1).LastIndexOf("\")), "\" & strFileFolder.ToString())
                    End If
                Next
                ' The shared duplicate-message buffers and choice flags are reset before
                ' UploadFile, so answers and messages from an earlier paste do not carry over into
                ' this one.
                strDupMsg = ""
                strDupFileMsg = ""
                strDupFolderMsg = ""
                strPPMsg = ""
                blnBypass = False
                blnNo = False
                blnCancel = False
                blnDupFile = False
                blnDupFolder = False
                blnPPUpdate = False
                blnCreateVersion = False
                strBypassFolderList = ""
                arrFolderList = New ArrayList
                ' Success handling depends on the source. A dragged list is always cleared. A cut
                ' list is cleared and the Paste commands are disabled. A copy list is kept, so the
                ' same items can be pasted again.
                If UploadFile() Then
                    If blnDragOrCopy Then
                        arrDragDropList.Clear()

                        ' A drag that was not a copy (blnFlagDragCopy False) was a move, so the
                        ' source node is refreshed outside the search tab and Paste is disabled.
                        If Not blnFlagDragCopy Then
                            If CutNode IsNot Nothing Then
                                If objMain.tcmain.SelectedTabPage.Text <> "Search" Then
                                    objMain.RefreshTree(CutNode)
                                End If
                                objMain.tbtnPaste.Enabled = False
                                objMain.mnuPaste.Enabled = False
                            End If
                        End If
                    ElseIf strCutorCopy = "Cut" Then
                        arrCutCopyList.Clear()
                        strCutorCopy = ""
                        objMain.tbtnPaste.Enabled = False
                        objMain.mnuPaste.Enabled = False
                    End If
                    ' blnDragOrCopy is reset only after a successful upload. On failure it stays
                    ' as the caller set it.
                    blnDragOrCopy = False
                    If objMain.tcmain.SelectedTabPage.Text <> "Search" Then
                        If blnClickOnGrid Then
                            objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                        Else
                            objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                        End If

                    End If

                    Return True
                Else
                    Return False
                End If
            End If

            ' The first two characters of the focused node's root tag pick the branch. A root tag
            ' matching neither "LC" nor "DV" falls through and returns False.
            Dim strVault As String = Mid(objMain.trvExplorer.FocusedNode.RootNode.Tag, 1, 2)

            If strVault = "LC" Then

                ' A local destination that no longer exists on disk is reported with A114, and the
                ' method ends without copying.
                If Not ISFolderExistLocal(strFolderHeaderIDPath) Then
                    XtraMessageBox.Show(Message("A114"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Function
                End If


                If Not blnDragOrCopy Then
                    'check dataobject contains a filedroplist
                    ddObject = Clipboard.GetDataObject
                    If ddObject.GetDataPresent(DataFormats.FileDrop) Then
                        Dim arrFileList As String()
                        arrFileList = ddObject.GetData(DataFormats.FileDrop)
                        ' The dropped paths are joined with null characters, the separator used
                        ' for the source list of a shell file operation, so that every path is
                        ' moved or copied in one call.
                        Dim SHCUT_FROM As String = String.Join(ControlChars.NullChar, arrFileList)
                        If strCutorCopy = "Copy" Then
                            SHFileOperation.Copy(SHCUT_FROM, strFolderHeaderIDPath.Trim())
                        ElseIf strCutorCopy = "Cut" Then
                            ' After a move the source node is refreshed and the clipboard is
                            ' replaced with an empty DataObject, so the moved paths cannot be
                            ' pasted a second time.
                            SHFileOperation.Move(SHCUT_FROM, strFolderHeaderIDPath.Trim())

                            RefreshLocalComputer(CutNode)
                            Clipboard.SetDataObject(New DataObject)
                            objMain.tbtnPaste.Enabled = False
                            objMain.mnuPaste.Enabled = False
                        End If

                        RefreshLocalComputer(objMain.trvExplorer.FocusedNode)
                        objMain.FillTabPage()
                    Else
                        ' Without file-drop data, the items come from the application's own
                        ' cut/copy list. Export writes them into the local folder, with False as
                        ' its third argument where the drag path below passes True.
                        Dim _arrList As Array

                        arrList = arrCutCopyList

                        _arrList = arrList.ToArray()

                        blnShowProgresbar = True
                        blnCancelProg = False
                        ' blnShowProgresbar and blnCancelProg are set before Export, and
                        ' blnCancelProg is read again afterwards to tell whether the user stopped
                        ' the transfer part way.
                        Dim returncheck As Boolean = Export(_arrList, strFolderHeaderIDPath, False)

                        RefreshLocalComputer(objMain.trvExplorer.FocusedNode)

                        Clipboard.SetDataObject(New DataObject)
                        ' The originals are deleted for a Cut only when Export reported success
                        ' and was not cancelled. Otherwise the cut list is kept for another
                        ' attempt.
                        If (strCutorCopy = "Cut") And returncheck And Not blnCancelProg Then
                            strCutorCopy = ""
                            objMain.tbtnPaste.Enabled = False
                            objMain.mnuPaste.Enabled = False

                            Dim clsDelete As New clsDeleteFileFolders
                            For c1 As Short = 0 To arrList.Count - 1
                                ' PermanentDelete is given the last segment of each entry, which
                                ' is the item's ID, not the full path.
                                clsDelete.PermanentDelete(IO.Path.GetFileName(arrList(c1).ToString))
                            Next
                            arrCutCopyList.Clear()
                        End If
                        objMain.FillTabPage()
                    End If

                ElseIf Not copyStr(0) Is Nothing Then
                    Dim c As String
                    c = String.Join(ControlChars.NullChar, copyStr)

                    If blnFlagDragCopy Then
                        SHFileOperation.Copy(c, strFolderHeaderIDPath.Trim())
                    Else
                        SHFileOperation.Move(c, strFolderHeaderIDPath.Trim())
                        RefreshLocalComputer(CutNode)
                        Clipboard.SetDataObject(New DataObject)
                        objMain.tbtnPaste.Enabled = False
                        objMain.mnuPaste.Enabled = False
                    End If
                    RefreshLocalComputer(objMain.trvExplorer.FocusedNode)
                    objMain.FillTabPage()
                Else
                    Dim _arrList As Array

                    arrList = arrDragDropList


                    _arrList = arrList.ToArray()

                    blnShowProgresbar = True

                    Export(_arrList, strFolderHeaderIDPath, True)

                    RefreshLocalComputer(objMain.trvExplorer.FocusedNode)

                    objMain.FillTabPage()
                End If
                Return True
            ElseIf strVault = "DV" Then
                ' The "DV" tree repeats the search-tab checks: the destination must exist, a
                ' flagged blnDragRight drag is rejected, and the NEWFILE right is checked on the
                ' destination's ID.
                blnOuttoIn = False
                If Not IsFileFolderExist(IO.Path.GetFileNameWithoutExtension(strFolderHeaderIDPath)) Then
                    XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Function
                End If


                If blnDragOrCopy AndAlso blnDragRight Then
                    blnDragRight = False
                    Return False
                End If

                If InStr(strFolderHeaderIDPath.ToString, "\") Then
                    If Not FileFolderRight(strSecurityID, strOwnerId, RIGHT.NEWFILE, strFolderHeaderIDPath.ToString().Substring(strFolderHeaderIDPath.ToString().LastIndexOf("\") + 1), Nothing) Then
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return False
                    End If
                    strFolderHeaderID = strFolderHeaderIDPath.ToString().Substring(strFolderHeaderIDPath.ToString().LastIndexOf("\") + 1)
                Else
                    If Not FileFolderRight(strSecurityID, strOwnerId, RIGHT.NEWFILE, strFolderHeaderIDPath.ToString(), Nothing) Then
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return False
                    End If
                    strFolderHeaderID = strFolderHeaderIDPath.ToString()
                End If

                If Not blnDragOrCopy Then

                    'check dataobject contains a filedroplist
                    ddObject = Clipboard.GetDataObject

                    ' File-drop data again goes through the import dialog. Unlike the search tab,
                    ' a Cut here also empties the clipboard and disables Paste, because the
                    ' sources are deleted from disk.
                    If ddObject.GetDataPresent(DataFormats.FileDrop) Then
                        Dim arrFileList As String()
                        blnOuttoIn = True
                        arrFileList = ddObject.GetData(DataFormats.FileDrop)

                        If (arrFileList.Length = 1) AndAlso (Len(arrFileList(0).ToString) = 3 AndAlso arrFileList(0).Substring(1).StartsWith(":") AndAlso arrFileList(0).EndsWith("\") _
                         AndAlso Not arrFileList(0).StartsWith("FD") AndAlso Not arrFileList(0).StartsWith("FL") AndAlso Not arrFileList(0).StartsWith("DR") AndAlso IsDrive1(arrFileList(0).ToString)) Then
                            XtraMessageBox.Show(Message("A299"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            blnOuttoIn = False
                            Return False
                        End If
                        'for Multiple File
                        For Each PasteFile As String In arrFileList
                            arrList.Add(PasteFile)
                        Next

                        'set performtype to Export for foldercontent loading
                        frmImport = New frmAddFileFolder(strFolderHeaderIDPath.ToString(), False)
                        frmImport.GET_PROFILE_SECTION()
                        'getting the folderpath length so that only complete folderpath(as folder name) need to be disapear not only last char of the folderpath
                        frmImport.intFolderPathLength = CType(arrList.Item(0).ToString().LastIndexOf("\"), Short)

                        frmImport.AddFileFolder(arrList, Nothing)
                        'add arraylist which is used for importing and also intialize the array.
                        frmImport.arrImpFilesFolders.AddRange(arrList)
                        blnActivate = True
                        arrNotDeleted.Clear()
                        If frmImport.ShowDialog() = Windows.Forms.DialogResult.OK Then

                            If strCutorCopy = "Cut" Then

                                'delete firm local computer
                                If arrNotDeleted.Count > 0 Then
                                    ' Only sources the import did not record in arrNotDeleted are
                                    ' removed from disk.
                                    For Each impFolder In arrList
                                        If Not arrNotDeleted.Contains(impFolder) Then

                                            If Directory.Exists(impFolder) Then
                                                DeleteFolder(impFolder)
                                            ElseIf File.Exists(impFolder) Then
                                                DeleteFile(impFolder)
                                            End If
                                        End If
                                    Next
                                Else
                                    For Each impFolder In arrList

                                        If Directory.Exists(impFolder) Then
                                            DeleteFolder(impFolder)
                                        ElseIf File.Exists(impFolder) Then
                                            DeleteFile(impFolder)
                                        End If
                                    Next
                                End If


                                Clipboard.SetDataObject(New DataObject)
                                objMain.tbtnPaste.Enabled = False
                                objMain.mnuPaste.Enabled = False

                                RefreshLocalComputer(CutNode)

                            End If
                        End If
                        blnActivate = False
                        objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                        frmImport.Dispose()
                        blnOuttoIn = False
                        Return True

                    End If
                ElseIf blnDragOrCopy AndAlso copyStr(0) IsNot Nothing Then
                    ' A drag of file-system paths from copyStr goes through the import dialog with
                    ' strCutorCopy cleared, so no source is deleted and the dialog result does not
                    ' change the True result.
                    strCutorCopy = ""
                    For Each impFolder In copyStr
                        arrList.Add(impFolder)
                    Next

                    'set performtype to Export for foldercontent loading
                    frmImport = New frmAddFileFolder(strFolderHeaderIDPath.ToString(), False)
                    frmImport.GET_PROFILE_SECTION()
                    'getting the folderpath length so that only complete folderpath(as folder name) need to be disapear not only last char of the folderpath
                    frmImport.intFolderPathLength = CType(arrList.Item(0).ToString().LastIndexOf("\"), Short)

                    frmImport.AddFileFolder(arrList, Nothing)
                    'add arraylist which is used for importing and also intialize the array.
                    frmImport.arrImpFilesFolders.AddRange(arrList)
                    blnActivate = True
                    frmImport.ShowDialog()
                    blnActivate = False
                    frmImport.Dispose()
                    objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                    Return True
                End If


                If blnDragOrCopy Then
                    arrList = arrDragDropList
                Else
                    arrList = arrCutCopyList
                End If

                dsFile = Schema_dataset()
                ' This query also reads AUDITINHERIT for the destination, on top of the four
                ' columns fetched on the search tab.
                objDB.cmdDataset("select folderid,securityid,auditid,profileid,AUDITINHERIT from folderstructure where folderid='" & strFolderHeaderID.Replace("'", "''") & "'", dsFile, "DestinationFolder")
                For x As Short = 0 To arrList.Count - 1

                    Dim strFileFolder As String

                    ' Each entry is checked and gathered exactly as on the search tab: "FL" files
                    ' go to FillContainer, and "FD" folders and entries without a backslash go to
                    ' GetFolderFile. A59 refuses a paste into the same parent and A60 refuses a
                    ' paste into the item's own subtree.
                    If InStr(arrList(x).ToString(), "\") Then
                        strFileFolder = arrList(x).ToString().Substring(arrList(x).ToString().LastIndexOf("\") + 1)

                        If Not IsFileFolderExist(strFileFolder) Then
                            XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit For
                        End If

                        If strFileFolder.ToString().Substring(0, 2) = "FL" Then
                            Dim dtTable As String() = GetPath((strFileFolder.ToString.Substring(0, 10)), "N").Split(">")
                            If dtTable(0) <> "False" Then
                                If dtTable(0).Substring(0, dtTable(0).LastIndexOf("\")) = strFolderHeaderIDPath.ToString() Then
                                    XtraMessageBox.Show(Message("A58") & dtTable(1).ToString().Substring(dtTable(1).LastIndexOf("\") + 1) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Return False
                                Else
                                    If InStr(dtTable.ToString(), ".") Then
                                        FillContainer(strFileFolder.ToString(), dtTable(0).ToString(), "\File", "")
                                    Else
                                        FillContainer(strFileFolder.ToString(), dtTable(0).ToString(), "\File", "")
                                    End If
                                End If
                            End If
                        ElseIf strFileFolder.ToString().Substring(0, 2) = "FD" Then
                            Dim arrTable As String() = GetPath(strFileFolder.ToString(), "N").Split(">")
                            If arrTable(0) <> "False" Then
                                If strFolderHeaderIDPath.ToString() = IO.Path.GetDirectoryName(arrTable(0).ToString()) Then
                                    XtraMessageBox.Show(Message("A58") & arrTable(1).ToString().Substring(arrTable(1).LastIndexOf("\") + 1) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Return False
                                ElseIf arrTable(0).ToString() <> "False" AndAlso InStr(strFolderHeaderIDPath.ToString(), arrTable(0).ToString()) Then
                                    XtraMessageBox.Show(Message("A58") & arrTable(1).ToString().Substring(arrTable(1).LastIndexOf("\") + 1) & Message("A60"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Return False
                                End If

                                GetFolderFile(strFileFolder.ToString(), arrList(x).ToString(), arrTable(1).Substring(arrTable(1).LastIndexOf("\")), "\" & strFileFolder.ToString())
                            End If
                        End If
                    Else
                        strFileFolder = arrList(x).ToString()
                        Dim arrTable As String() = GetPath(strFileFolder.ToString(), "N").Split(">")
                        If strFolderHeaderIDPath.ToString() = IO.Path.GetDirectoryName(arrTable(0).ToString()) Then
                            XtraMessageBox.Show(Message("A58") & arrTable(1).ToString().Substring(arrTable(1).LastIndexOf("\") + 1) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        ElseIf arrTable(0).ToString() <> "False" AndAlso InStr(strFolderHeaderIDPath.ToString(), arrTable(0).ToString()) Then
                            XtraMessageBox.Show(Message("A58") & arrTable(1).ToString().Substring(arrTable(1).LastIndexOf("\") + 1) & Message("A60"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        End If

                        GetFolderFile(strFileFolder.ToString(), arrList(x).ToString(), arrTable(1).Substring(arrTable(1).LastIndexOf("\")), "\" & strFileFolder.ToString())
                    End If
                Next
                ' The shared duplicate-message buffers and choice flags are cleared before
                ' UploadFile. blnActivate is also set here.
                strDupMsg = ""
                strDupFileMsg = ""
                strDupFolderMsg = ""
                strPPMsg = ""
                blnBypass = False
                blnNo = False
                blnCancel = False
                blnDupFile = False
                blnDupFolder = False
                blnPPUpdate = False
                blnActivate = True
                blnCreateVersion = False
                strBypassFolderList = ""
                arrFolderList = New ArrayList
                If UploadFile() Then
                    If blnDragOrCopy Then
                        If Not blnFlagDragCopy Then
                            If CutNode IsNot Nothing Then
                                If objMain.tcmain.SelectedTabPage.Text <> "Search" Then
                                    objMain.RefreshTree(CutNode)

                                    ' For each moved entry whose last segment starts with "FD",
                                    ' EditHashTable receives the name of that entry's parent
                                    ' segment with True. For example, "P\Q\FD7" passes "Q".
                                    For counter = 0 To arrDragDropList.Count - 1
                                        If IO.Path.GetFileName(arrDragDropList(counter)).StartsWith("FD") Then
                                            EditHashTable(IO.Path.GetFileName(IO.Path.GetDirectoryName(arrDragDropList(counter))), True)
                                        End If
                                    Next

                                End If
                                objMain.tbtnPaste.Enabled = False
                                objMain.mnuPaste.Enabled = False
                            End If
                        End If
                        arrDragDropList.Clear()
                    ElseIf strCutorCopy = "Cut" Then

                        ' CLearing Individual Hash Table In the Specific Function 

                        For counter = 0 To arrCutCopyList.Count - 1
                            If IO.Path.GetFileName(arrCutCopyList(counter)).StartsWith("FD") Then
                                EditHashTable(IO.Path.GetFileName(IO.Path.GetDirectoryName(arrCutCopyList(counter))), True)
                            End If
                        Next
                        arrCutCopyList.Clear()
                        strCutorCopy = ""
                        objMain.tbtnPaste.Enabled = False
                        objMain.mnuPaste.Enabled = False
                    End If
                    blnDragOrCopy = False
                    If objMain.tcmain.SelectedTabPage.Text <> "Search" Then
                        If blnClickOnGrid Then
                            objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                        Else
                            ' Outside a grid click, the source node of a cut or move is refreshed
                            ' as well as the destination, so both trees show the moved items.
                            If CutNode IsNot Nothing Then
                                objMain.RefreshTree(CutNode)
                            End If
                            objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                        End If
                    End If

                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return False
        Finally
            ' FilePaste here reads the function's own return value, so the tab page is refilled
            ' only after a True result and never on the search tab. The main form and the cursor
            ' are reset in every case.
            If FilePaste AndAlso Not (objMain.tcmain.SelectedTabPage.Text = "Search") Then
                objMain.FillTabPage()
            End If
            SetMainForm()
            DefaultCursorSB()
        End Try

    End Function
#End Region
End Class
End Namespace
