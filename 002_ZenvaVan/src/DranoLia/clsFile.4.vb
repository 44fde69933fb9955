' Pastes a pending cut, copy or drag selection into the folder focused in the tree or in the
' grid's Path column. The search tab and roots tagged "DV" share one sequence: outside file-system
' paths from the clipboard or copyStr go through the frmAddFileFolder dialog, and internal items
' from arrCutCopyList or arrDragDropList are checked, collected and handed to UploadFile. Under
' roots tagged "LC", items are copied or moved with SHFileOperation or written out by Export.
' Shared MainModule flags such as blnDragOrCopy, strCutorCopy and blnClickOnGrid pick the route,
' and a finished cut clears its list, the clipboard or the Paste controls.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraEditors

Namespace DranoLia
Partial Public Class clsFile

#Region "FILE"

    ''' <summary>
    ''' To Paste a cut/copy file(s)/folder(s).
    ''' </summary>
    ''' <returns>
    ''' Type : Boolean
    ''' Paste Successfull or Not 
    ''' </returns> 
    ''' <remarks></remarks>
    Public Shared Function FilePaste() As Boolean
        ' Starts empty. The clipboard and copyStr routes add paths to it, while the internal
        ' routes replace it with one of the shared lists.
        Dim arrFilePaste As New ArrayList              'To store the cut/copy/dragged file(s)/folder(s)
        Dim fp As New DataObject
        ' Used only in the "LC" branch, to pass the list to Export as an array.
        Dim objStringArray As System.Array
        Try
            ' The Finally block at the end runs after every path, including the early Exit
            ' Function returns and exceptions, and makes the matching SetMainForm and
            ' DefaultCursorProf calls.
            MainModule.WaitCursor()
            MainModule.blnImport = False
            ' When the last click was not on the grid, the target path comes from the focused tree
            ' node. Otherwise it comes from the Path cell of the focused grid row. A DBNull Path
            ' cell ends the function with the default False result and nothing pasted.
            If Not MainModule.blnClickOnGrid Then
                strFolderHeaderIDPath = objMain.trvExplorer.FocusedNode(1)
            Else
                If Not IsDBNull(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path"))) Then
                    strFolderHeaderIDPath = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path"))
                Else
                    Exit Function
                End If
            End If
            ' The search tab is identified by its Tag "<Search>", whereas the later refresh checks
            ' compare the tab's Text to "Search". This branch runs the same steps as the "DV" case
            ' below, minus a few cleanup calls.
            If objMain.tcMain.SelectedTabPage.Tag = "<Search>" Then
                ' Only the clipboard route sets this flag back to True, and only while its dialog
                ' runs.
                MainModule.blnOuttoIn = False
                ' IsFileFolderExist must still recognise the target. It is given the last path
                ' segment without its extension, so "C:\Root\Box.dat" gives "Box". Otherwise
                ' message A44 is shown and the function returns False.
                If Not IsFileFolderExist(System.IO.Path.GetFileNameWithoutExtension(strFolderHeaderIDPath)) Then
                    XtraMessageBox.Show(MainModule.Message("A44"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Function
                End If
                ' A right-button drag is not pasted here. The flag is cleared so the next drag
                ' starts fresh, and False is returned.
                If MainModule.blnDragOrCopy = True AndAlso blnDragRight Then
                    MainModule.blnDragRight = False
                    Return False
                End If
                ' strFolderHeaderID keeps the text after the last backslash, so "C:\Root\Sub"
                ' gives "Sub". A path without any backslash is used whole.
                If InStr(strFolderHeaderIDPath.ToString, "\", CompareMethod.Binary) <> 0 Then
                    strFolderHeaderID = strFolderHeaderIDPath.ToString.Substring(strFolderHeaderIDPath.ToString.LastIndexOf("\") + 1)
                Else
                    strFolderHeaderID = strFolderHeaderIDPath.ToString()
                End If
                'Paste cut/copy
                If MainModule.blnDragOrCopy = False Then
                    ' A FileDrop entry on the clipboard means paths from the file system were cut
                    ' or copied outside the internal lists. With no FileDrop data, nothing in this
                    ' block runs, and execution falls through to the internal list handling below.
                    fp = Clipboard.GetDataObject()
                    If fp IsNot Nothing AndAlso fp.GetDataPresent(DataFormats.FileDrop) Then
                        MainModule.blnOuttoIn = True
                        Dim lines As String() = CType(fp.GetData(DataFormats.FileDrop), System.String())
                        ' Rejects a single bare drive root. Traced with "C:\": the length is 3,
                        ' Substring(1) is ":\" and starts with ":", and the path ends with "\".
                        ' The "FD", "FL" and "DR" prefixes are excluded, and IsDrive1 must also
                        ' agree before the warning appears.
                        If lines.Length = 1 AndAlso Len(lines(0).ToString) = 3 AndAlso lines(0).ToString.Substring(1).StartsWith(":") AndAlso lines(0).ToString.EndsWith("\") AndAlso Not lines(0).StartsWith("FD") _
                             AndAlso Not lines(0).StartsWith("FL") AndAlso Not lines(0).StartsWith("DR") AndAlso IsDrive1(lines(0).ToString) Then
                            XtraMessageBox.Show("Drive cannot be pasted", MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            MainModule.blnOuttoIn = False
                            Return False
                        End If
                        For Each loc As String In lines
                            arrFilePaste.Add(loc)
                        Next
                        ' The dialog is built for the target path. intFolderPathLength is the
                        ' index of the last backslash in the first item, so "C:\Docs\a.txt" gives
                        ' 7, marking where that item's parent folder part ends.
                        MainModule.frmImport = New frmAddFileFolder(strFolderHeaderIDPath.ToString(), False)               'if copy is from local then we have to create an object of form to get paths
                        MainModule.frmImport.intFolderPathLength = arrFilePaste(0).ToString.LastIndexOf("\")
                        ' The same list is passed to AddFileFolder and also appended to
                        ' arrImpFilesFolders before the dialog is shown.
                        MainModule.frmImport.AddFileFolder(arrFilePaste)
                        MainModule.frmImport.arrImpFilesFolders.AddRange(arrFilePaste)
                        MainModule.blnActivate = True
                        ' Emptied before the dialog, so that after it closes only entries added
                        ' during this dialog run are kept back from deletion.
                        arrNotDeleted.Clear()
                        If MainModule.frmImport.ShowDialog() = DialogResult.OK Then
                            ' A cut confirmed with OK removes the sources from disk: directories
                            ' through DeleteFolder and files through DeleteFile. Paths that exist
                            ' as neither are ignored, and paths listed in arrNotDeleted are kept.
                            ' A copy, or a dialog closed without OK, deletes nothing.
                            If MainModule.strCutorCopy = "Cut" Then                                                                     'If the file is to be cut
                                If arrNotDeleted.Count > 0 Then
                                    For Each strLoc As String In arrFilePaste
                                        If Not MainModule.arrNotDeleted.Contains(strLoc) Then
                                            If System.IO.Directory.Exists(strLoc) Then
                                                DeleteFolder(strLoc)
                                            ElseIf System.IO.File.Exists(strLoc) Then
                                                DeleteFile(strLoc)
                                            End If
                                        End If
                                    Next
                                Else
                                    For Each strLoc As String In arrFilePaste
                                        If System.IO.Directory.Exists(strLoc) Then
                                            DeleteFolder(strLoc)
                                        ElseIf System.IO.File.Exists(strLoc) Then
                                            DeleteFile(strLoc)
                                        End If
                                    Next
                                End If
                                ' The node recorded at cut time is refreshed so the removed items
                                ' disappear from it.
                                RefreshLocalComputer(MainModule.cutNode)            'TO REFRESH LOCAL COMPUTER FOLDER
                            End If
                        End If
                        ' The function returns True whether or not the dialog was confirmed; only
                        ' the deletion step depends on OK.
                        MainModule.blnActivate = False
                        objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                        frmImport.Dispose()
                        MainModule.blnOuttoIn = False
                        Return True
                    End If
                ElseIf MainModule.blnDragOrCopy = True AndAlso copyStr(0) IsNot Nothing Then
                    MainModule.strCutorCopy = ""
                    For Each loc As String In copyStr
                        arrFilePaste.Add(loc)
                    Next
                    MainModule.frmImport = New frmAddFileFolder(strFolderHeaderIDPath.ToString(), False)               'if copy is from local then we have to create an object of form to get paths
                    MainModule.frmImport.intFolderPathLength = arrFilePaste(0).ToString.LastIndexOf("\")
                    MainModule.frmImport.AddFileFolder(arrFilePaste)
                    MainModule.frmImport.arrImpFilesFolders.AddRange(arrFilePaste)
                    MainModule.blnActivate = True
                    MainModule.frmImport.ShowDialog()
                    MainModule.blnActivate = False
                    frmImport.Dispose()
                    objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                    Return True
                End If
                ' To paste sel Files/Folders
                If MainModule.blnDragOrCopy Then
                    ' Internal items: the shared drag list or cut/copy list is assigned by
                    ' reference, so the loop below reads that list itself.
                    arrFilePaste = arrDragDropList
                Else
                    arrFilePaste = arrCutCopyList
                End If
                ' dsFile is rebuilt from Schema_dataset before the collecting calls in the loop
                ' run.
                dsFile = Schema_dataset()
                Dim strDraggedItem As String            '*******To store the dragged item 
                ' Each item is either a path containing a backslash, whose last segment is its
                ' name, or a bare name used as is. For a path, a name starting with "FL" goes to
                ' FillContainer and one starting with "FD" goes to GetFolderFile. Other prefixes
                ' are passed over.
                For intCount As Short = 0 To arrFilePaste.Count - 1
                    If InStr(arrFilePaste(intCount).ToString, "\", CompareMethod.Binary) <> 0 Then
                        strDraggedItem = arrFilePaste(intCount).ToString.Substring(arrFilePaste(intCount).ToString.LastIndexOf("\") + 1)
                        If Not IsFileFolderExist(strDraggedItem) Then
                            XtraMessageBox.Show(MainModule.Message("A44"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ' Continue For skips only the missing item. The remaining items are
                            ' still checked and collected for UploadFile below.
                            Continue For
                        End If
                        ' Only the first ten characters of an "FL" name are passed to GetPath. The
                        ' result is split on ">" into arrTmp, and "False" in the first part skips
                        ' the item without a message.
                        If strDraggedItem.ToString.Substring(0, 2) = "FL" Then
                            Dim arrTmp As String() = GetPath(strDraggedItem.ToString.Substring(0, 10), "N").Split(">")        ' get the destination path
                            If arrTmp(0) <> "False" Then
                                ' Pasting into the folder that already holds the item is refused.
                                ' For example, arrTmp(0) "X\Y\Item" with its last segment removed
                                ' equals the target "X\Y". Message A58, the item's name and A59
                                ' are shown, and the whole paste returns False before UploadFile.
                                If arrTmp(0).Substring(0, arrTmp(0).LastIndexOf("\")) = strFolderHeaderIDPath.ToString Then
                                    XtraMessageBox.Show(MainModule.Message("A58") & arrTmp(1).ToString.Substring(arrTmp(1).LastIndexOf("\") + 1) & MainModule.Message("A59"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Return False
                                Else
                                    ' Both branches make the same FillContainer call with "\File".
                                    If InStr(arrTmp.ToString, ".") <> 0 Then
                                        FillContainer(strDraggedItem.ToString, arrTmp(0).ToString, "\File")
                                    Else
                                        FillContainer(strDraggedItem.ToString, arrTmp(0).ToString, "\File")
                                    End If
                                End If
                            End If
                        ElseIf strDraggedItem.ToString.Substring(0, 2) = "FD" Then
                            ' Folders get two checks: the same parent as the target (message A59),
                            ' or the target path containing the folder's path. For example, source
                            ' "X\F1" and target "X\F1\Sub" make InStr return 1, so message A60 is
                            ' shown. Either refusal returns False for the whole paste.
                            Dim arrTmp As String() = GetPath(strDraggedItem.ToString, "N").Split(">")        ' get the destination path
                            If arrTmp(0) <> "False" Then
                                If strFolderHeaderIDPath.ToString = System.IO.Path.GetDirectoryName(arrTmp(0).ToString) Then
                                    XtraMessageBox.Show(MainModule.Message("A58") & arrTmp(1).ToString.Substring(arrTmp(1).LastIndexOf("\") + 1) & MainModule.Message("A59"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Return False
                                ElseIf arrTmp(0).ToString <> "False" AndAlso InStr(strFolderHeaderIDPath.ToString, arrTmp(0).ToString) <> 0 Then
                                    XtraMessageBox.Show(MainModule.Message("A58") & arrTmp(1).ToString.Substring(arrTmp(1).LastIndexOf("\") + 1) & MainModule.Message("A60"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Return False
                                End If
                                ' The third argument keeps the leading backslash, so arrTmp(1)
                                ' "X\Y\Name" gives "\Name".
                                GetFolderFile(strDraggedItem.ToString, arrFilePaste(intCount).ToString, arrTmp(1).Substring(arrTmp(1).LastIndexOf("\")))
                            End If
                        End If
                    Else                    '---For Cut/Copy/Drag Drop through MelraNex Client
                        ' Items with no backslash go to GetPath whole. The same parent and
                        ' containment checks as for "FD" items apply, but there is no prefix test,
                        ' so each such item reaches GetFolderFile unless it is refused.
                        strDraggedItem = arrFilePaste(intCount).ToString
                        Dim arrTmp As String() = GetPath(strDraggedItem.ToString, "N").Split(">")        ' get the destination path
                        If strFolderHeaderIDPath.ToString = System.IO.Path.GetDirectoryName(arrTmp(0).ToString) Then
                            XtraMessageBox.Show(MainModule.Message("A58") & arrTmp(1).ToString.Substring(arrTmp(1).LastIndexOf("\") + 1) & MainModule.Message("A59"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        Else
                            If arrTmp(0).ToString <> "False" AndAlso InStr(strFolderHeaderIDPath.ToString, arrTmp(0).ToString) <> 0 Then
                                XtraMessageBox.Show(MainModule.Message("A58") & arrTmp(1).ToString.Substring(arrTmp(1).LastIndexOf("\") + 1) & MainModule.Message("A60"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return False
                            Else
                                GetFolderFile(strDraggedItem.ToString, arrFilePaste(intCount).ToString, arrTmp(1).Substring(arrTmp(1).LastIndexOf("\")))
                            End If
                        End If
                    End If
                Next intCount

                ' These shared fields are reset before UploadFile, so each paste starts from the
                ' same values rather than those left by an earlier paste. arrFolderList is
                ' replaced with a new empty list.
                strDupMsg = ""
                strPPMsg = ""
                blnNo = False
                blnCancel = False
                blnDupFile = False
                blnDupFolder = False
                blnPPUpdate = False
                MainModule.blnCreateVersion = False
                arrFolderList = New ArrayList
                ' The source lists and paste controls are cleared only when UploadFile succeeds. A
                ' False result leaves arrCutCopyList, arrDragDropList and strCutorCopy as they
                ' were.
                If UploadFile() Then                    'paste the files
                    If MainModule.blnDragOrCopy Then
                        MainModule.arrDragDropList.Clear()                      'finished with drag/drop so clear the array
                        ' For a drag that is not a copy (blnFlagDragCopy False), the node in
                        ' cutNode is refreshed and Paste is disabled. On the search tab the
                        ' refresh is skipped, but Paste is still disabled.
                        If Not blnFlagDragCopy Then
                            If cutNode IsNot Nothing Then                       'refresh cut folder
                                If objMain.tcMain.SelectedTabPage.Text = "Search" Then
                                Else
                                    objMain.RefreshTree(cutNode)
                                End If
                                objMain.tbtnPaste.Enabled = False
                                objMain.mnuPaste.Enabled = False
                            End If
                        End If
                    Else
                        ' A copy keeps arrCutCopyList and Paste enabled, so the same items can be
                        ' pasted again. A cut clears them after its first success.
                        If MainModule.strCutorCopy = "Cut" Then
                            MainModule.arrCutCopyList.Clear()
                            MainModule.strCutorCopy = ""
                            objMain.tbtnPaste.Enabled = False
                            objMain.mnuPaste.Enabled = False
                        End If
                    End If
                    MainModule.blnDragOrCopy = False
                    ' Both branches of this test make the same refresh call.
                    If objMain.tcMain.SelectedTabPage.Text <> "Search" Then
                        If MainModule.blnClickOnGrid Then
                            objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                        Else
                            objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                        End If
                    End If
                    Return True
                Else
                    Return False
                End If
            Else                'Paste from other tabs

                ' The route comes from the first two characters of the focused tree root's Tag, so
                ' a Tag beginning "LC" selects the "LC" case. Any other prefix matches no case,
                ' and the function ends with the default False.
                Select Case Microsoft.VisualBasic.Mid(objMain.trvExplorer.FocusedNode.RootNode.Tag, 1, 2)
                    Case "LC"           'Paste from cut/copy from clipboard(if cut) or from multiple choice
                        ' ISFolderExistLocal must confirm the target path, or else message A114 is
                        ' shown and nothing is pasted. FilePaste is set True before any work, so
                        ' unless a later step changes it, the result is True and the Finally block
                        ' refills the tab page.
                        If Not ISFolderExistLocal(strFolderHeaderIDPath) Then
                            XtraMessageBox.Show(MainModule.Message("A114"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        Else
                            FilePaste = True
                            If MainModule.blnDragOrCopy = False Then
                                fp = Clipboard.GetDataObject()
                                If fp IsNot Nothing AndAlso fp.GetDataPresent(DataFormats.FileDrop) Then
                                    Dim lines As String() = CType(fp.GetData(DataFormats.FileDrop), System.String())
                                    ' String.Join with vbNullChar puts a null character between
                                    ' the paths, so "C:\a.txt" and "C:\b.txt" become one string,
                                    ' which is handed to SHFileOperation. If strCutorCopy is
                                    ' neither "Copy" nor "Cut", nothing is transferred, but the
                                    ' refresh still runs.
                                    Dim filesort = String.Join(vbNullChar, lines)
                                    If MainModule.strCutorCopy = "Copy" Then
                                        SHFileOperation.Copy(filesort, strFolderHeaderIDPath.Trim())
                                    ElseIf MainModule.strCutorCopy = "Cut" Then
                                        ' After a move the sources are gone. The cut node is
                                        ' refreshed, the clipboard gets an empty DataObject, and
                                        ' Paste is disabled so the same paths cannot be pasted
                                        ' twice.
                                        SHFileOperation.Move(filesort, strFolderHeaderIDPath.Trim())
                                        RefreshLocalComputer(MainModule.cutNode)            'TO REFRESH LOCAL COMPUTER FOLDER
                                        Clipboard.SetDataObject(New DataObject())
                                        objMain.tbtnPaste.Enabled = False   'the cut-removed file cannot be pasted again
                                        objMain.mnuPaste.Enabled = False
                                    End If
                                    RefreshLocalComputer(objMain.trvExplorer.FocusedNode)
                                    objMain.FillTabPage()
                                Else
                                    ' With no FileDrop on the clipboard, the internal cut/copy
                                    ' list is written to the local folder by Export with its third
                                    ' argument False, and the function's result becomes Export's
                                    ' result.
                                    arrFilePaste = MainModule.arrCutCopyList
                                    objStringArray = arrFilePaste.ToArray()
                                    MainModule.blnShowProgresbar = True
                                    MainModule.blnCancelProg = False
                                    Dim blnPaste As Boolean = Export(objStringArray, strFolderHeaderIDPath, False)         'paste files to dvFilescopied list and to the MelraNex folder
                                    FilePaste = blnPaste
                                    RefreshLocalComputer(objMain.trvExplorer.FocusedNode)               'TO REFRESH LOCAL COMPUTER FOLDER
                                    ' The clipboard is emptied after every Export from this route,
                                    ' for copies as well as cuts.
                                    Clipboard.SetDataObject(New DataObject())                           '----Clears clipbord
                                    ' A cut is completed only when Export succeeded and the
                                    ' progress was not cancelled. Each item is then removed with
                                    ' PermanentDelete, which gets only the file name ("X\Y\Item1"
                                    ' gives "Item1"), and the list is emptied. A copy or a
                                    ' cancelled export keeps the list.
                                    If MainModule.strCutorCopy = "Cut" And blnPaste And Not MainModule.blnCancelProg Then
                                        MainModule.strCutorCopy = ""
                                        objMain.tbtnPaste.Enabled = False           'the cut-removed file cannot be pasted again
                                        objMain.mnuPaste.Enabled = False
                                        For intCount As Short = 0 To arrFilePaste.Count - 1
                                            PermanentDelete(System.IO.Path.GetFileName(arrFilePaste(intCount).ToString))
                                        Next intCount
                                        arrCutCopyList.Clear()
                                    End If
                                    objMain.FillTabPage()
                                End If
                            Else    'Paste a dragged file/folder
                                ' Outside paths dragged in through copyStr are joined the same
                                ' way. blnFlagDragCopy chooses a copy; otherwise they are moved,
                                ' with the same cleanup as a cut.
                                If copyStr(0) IsNot Nothing Then
                                    Dim filesort = String.Join(vbNullChar, copyStr)
                                    If MainModule.blnFlagDragCopy Then
                                        SHFileOperation.Copy(filesort, strFolderHeaderIDPath.Trim())
                                    Else
                                        SHFileOperation.Move(filesort, strFolderHeaderIDPath.Trim())
                                        RefreshLocalComputer(MainModule.cutNode)            'TO REFRESH LOCAL COMPUTER FOLDER
                                        Clipboard.SetDataObject(New DataObject())
                                        objMain.tbtnPaste.Enabled = False   'the cut-removed file cannot be pasted again
                                        objMain.mnuPaste.Enabled = False
                                    End If
                                    RefreshLocalComputer(objMain.trvExplorer.FocusedNode)
                                    objMain.FillTabPage()
                                Else
                                    ' Internal dragged items are exported with the third argument
                                    ' True. Export's result is not kept here, so FilePaste stays
                                    ' True.
                                    arrFilePaste = MainModule.arrDragDropList
                                    objStringArray = arrFilePaste.ToArray()
                                    MainModule.blnShowProgresbar = True
                                    Export(objStringArray, strFolderHeaderIDPath, True)
                                    RefreshLocalComputer(objMain.trvExplorer.FocusedNode)               'TO REFRESH LOCAL COMPUTER FOLDER
                                    objMain.FillTabPage()
                                End If
                            End If
                        End If
                    ' Follows the same sequence as the search tab branch, with some extra steps. A
                    ' confirmed cut from the clipboard also clears the clipboard and disables
                    ' Paste. blnActivate is set before UploadFile. On success, items whose names
                    ' start with "FD" have their parent folder's name passed to EditHashTable.
                    Case "DV"       'Paste from cut/copy from MelraNex
                        MainModule.blnOuttoIn = False
                        If Not IsFileFolderExist(System.IO.Path.GetFileNameWithoutExtension(strFolderHeaderIDPath)) Then
                            XtraMessageBox.Show(MainModule.Message("A44"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If
                        If MainModule.blnDragOrCopy = True AndAlso blnDragRight Then
                            MainModule.blnDragRight = False
                            Return False
                        End If
                        If InStr(strFolderHeaderIDPath.ToString, "\", CompareMethod.Binary) <> 0 Then
                            strFolderHeaderID = strFolderHeaderIDPath.ToString.Substring(strFolderHeaderIDPath.ToString.LastIndexOf("\") + 1)
                        Else
                            strFolderHeaderID = strFolderHeaderIDPath.ToString()
                        End If
                        If MainModule.blnDragOrCopy = False Then
                            fp = Clipboard.GetDataObject()
                            If fp IsNot Nothing AndAlso fp.GetDataPresent(DataFormats.FileDrop) Then
                                ' Set only while the outside items go through the dialog; it is
                                ' reset before this route returns.
                                MainModule.blnOuttoIn = True
                                Dim lines As String() = CType(fp.GetData(DataFormats.FileDrop), System.String())
                                If lines.Length = 1 AndAlso Len(lines(0).ToString) = 3 AndAlso lines(0).ToString.Substring(1).StartsWith(":") AndAlso lines(0).ToString.EndsWith("\") AndAlso Not lines(0).StartsWith("FD") _
                                     AndAlso Not lines(0).StartsWith("FL") AndAlso Not lines(0).StartsWith("DR") AndAlso IsDrive1(lines(0).ToString) Then
                                    XtraMessageBox.Show("Drive cannot be pasted", MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    MainModule.blnOuttoIn = False
                                    Return False
                                End If
                                For Each loc As String In lines
                                    arrFilePaste.Add(loc)
                                Next
                                MainModule.frmImport = New frmAddFileFolder(strFolderHeaderIDPath.ToString(), False)               'if copy is from local then we have to create an object of form to get paths
                                MainModule.frmImport.intFolderPathLength = arrFilePaste(0).ToString.LastIndexOf("\")
                                MainModule.frmImport.AddFileFolder(arrFilePaste)
                                MainModule.frmImport.arrImpFilesFolders.AddRange(arrFilePaste)
                                MainModule.blnActivate = True
                                arrNotDeleted.Clear()
                                If MainModule.frmImport.ShowDialog() = DialogResult.OK Then
                                    If MainModule.strCutorCopy = "Cut" Then                                                                     'If the file is to be cut
                                        If arrNotDeleted.Count > 0 Then
                                            For Each strLoc As String In arrFilePaste
                                                If Not MainModule.arrNotDeleted.Contains(strLoc) Then
                                                    If System.IO.Directory.Exists(strLoc) Then
                                                        DeleteFolder(strLoc)
                                                    ElseIf System.IO.File.Exists(strLoc) Then
                                                        DeleteFile(strLoc)
                                                    End If
                                                End If
                                            Next
                                        Else
                                            For Each strLoc As String In arrFilePaste
                                                If System.IO.Directory.Exists(strLoc) Then
                                                    DeleteFolder(strLoc)
                                                ElseIf System.IO.File.Exists(strLoc) Then
                                                    DeleteFile(strLoc)
                                                End If
                                            Next
                                        End If
                                        ' Emptying the clipboard keeps the deleted sources from
                                        ' being offered for another paste.
                                        Clipboard.SetDataObject(New DataObject())                           '----Clears clipbord
                                        objMain.tbtnPaste.Enabled = False   'the cut-removed file cannot be pasted again
                                        objMain.mnuPaste.Enabled = False
                                        RefreshLocalComputer(MainModule.cutNode)            'TO REFRESH LOCAL COMPUTER FOLDER
                                    End If
                                End If
                                MainModule.blnActivate = False
                                objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                                frmImport.Dispose()
                                MainModule.blnOuttoIn = False
                                Return True
                            End If
                        ElseIf MainModule.blnDragOrCopy = True AndAlso copyStr(0) IsNot Nothing Then
                            MainModule.strCutorCopy = ""
                            For Each loc As String In copyStr
                                arrFilePaste.Add(loc)
                            Next
                            MainModule.frmImport = New frmAddFileFolder(strFolderHeaderIDPath.ToString(), False)               'if copy is from local then we have to create an object of form to get paths
                            MainModule.frmImport.intFolderPathLength = arrFilePaste(0).ToString.LastIndexOf("\")
                            MainModule.frmImport.AddFileFolder(arrFilePaste)
                            MainModule.frmImport.arrImpFilesFolders.AddRange(arrFilePaste)
                            MainModule.blnActivate = True
                            MainModule.frmImport.ShowDialog()
                            MainModule.blnActivate = False
                            frmImport.Dispose()
                            objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                            Return True
                        End If
                        ' To paste sel Files/Folders
                        If MainModule.blnDragOrCopy Then
                            arrFilePaste = arrDragDropList
                        Else
                            arrFilePaste = arrCutCopyList
                        End If
                        dsFile = Schema_dataset()
                        Dim strDraggedItem As String            '*******To store the dragged item 
                        For intCount As Short = 0 To arrFilePaste.Count - 1
                            If InStr(arrFilePaste(intCount).ToString, "\", CompareMethod.Binary) <> 0 Then
                                strDraggedItem = arrFilePaste(intCount).ToString.Substring(arrFilePaste(intCount).ToString.LastIndexOf("\") + 1)
                                ' Missing items are reported and skipped, while the remaining
                                ' items are still collected for UploadFile.
                                If Not IsFileFolderExist(strDraggedItem) Then
                                    XtraMessageBox.Show(MainModule.Message("A44"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Continue For
                                End If
                                If strDraggedItem.ToString.Substring(0, 2) = "FL" Then
                                    Dim arrTmp As String() = GetPath(strDraggedItem.ToString.Substring(0, 10), "N").Split(">")        ' get the destination path
                                    If arrTmp(0) <> "False" Then
                                        If arrTmp(0).Substring(0, arrTmp(0).LastIndexOf("\")) = strFolderHeaderIDPath.ToString Then
                                            XtraMessageBox.Show(MainModule.Message("A58") & arrTmp(1).ToString.Substring(arrTmp(1).LastIndexOf("\") + 1) & MainModule.Message("A59"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                            Return False
                                        Else
                                            If InStr(arrTmp.ToString, ".") <> 0 Then
                                                FillContainer(strDraggedItem.ToString, arrTmp(0).ToString, "\File")
                                            Else
                                                FillContainer(strDraggedItem.ToString, arrTmp(0).ToString, "\File")
                                            End If
                                        End If
                                    End If
                                ElseIf strDraggedItem.ToString.Substring(0, 2) = "FD" Then
                                    Dim arrTmp As String() = GetPath(strDraggedItem.ToString, "N").Split(">")        ' get the destination path
                                    If arrTmp(0) <> "False" Then
                                        If strFolderHeaderIDPath.ToString = System.IO.Path.GetDirectoryName(arrTmp(0).ToString) Then
                                            XtraMessageBox.Show(MainModule.Message("A58") & arrTmp(1).ToString.Substring(arrTmp(1).LastIndexOf("\") + 1) & MainModule.Message("A59"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                            Return False
                                        ElseIf arrTmp(0).ToString <> "False" AndAlso InStr(strFolderHeaderIDPath.ToString, arrTmp(0).ToString) <> 0 Then
                                            XtraMessageBox.Show(MainModule.Message("A58") & arrTmp(1).ToString.Substring(arrTmp(1).LastIndexOf("\") + 1) & MainModule.Message("A60"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                            Return False
                                        End If
                                        GetFolderFile(strDraggedItem.ToString, arrFilePaste(intCount).ToString, arrTmp(1).Substring(arrTmp(1).LastIndexOf("\")))
                                    End If
                                End If
                            Else                    '---For Cut/Copy/Drag Drop through MelraNex Client
                                strDraggedItem = arrFilePaste(intCount).ToString
                                Dim arrTmp As String() = GetPath(strDraggedItem.ToString, "N").Split(">")        ' get the destination path
                                If strFolderHeaderIDPath.ToString = System.IO.Path.GetDirectoryName(arrTmp(0).ToString) Then
                                    XtraMessageBox.Show(MainModule.Message("A58") & arrTmp(1).ToString.Substring(arrTmp(1).LastIndexOf("\") + 1) & MainModule.Message("A59"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Return False
                                Else
                                    If arrTmp(0).ToString <> "False" AndAlso InStr(strFolderHeaderIDPath.ToString, arrTmp(0).ToString) <> 0 Then
                                        XtraMessageBox.Show(MainModule.Message("A58") & arrTmp(1).ToString.Substring(arrTmp(1).LastIndexOf("\") + 1) & MainModule.Message("A60"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Return False
                                    Else
                                        GetFolderFile(strDraggedItem.ToString, arrFilePaste(intCount).ToString, arrTmp(1).Substring(arrTmp(1).LastIndexOf("\")))
                                    End If
                                End If
                            End If
                        Next intCount

                        strDupMsg = ""
                        strPPMsg = ""
                        blnNo = False
                        blnCancel = False
                        blnDupFile = False
                        blnDupFolder = False
                        blnPPUpdate = False
                        MainModule.blnActivate = True
                        MainModule.blnCreateVersion = False
                        arrFolderList = New ArrayList
                        If UploadFile() Then                    'paste the files
                            If MainModule.blnDragOrCopy Then
                                If Not blnFlagDragCopy Then
                                    If cutNode IsNot Nothing Then                       'refresh cut folder
                                        If objMain.tcMain.SelectedTabPage.Text = "Search" Then
                                        Else
                                            objMain.RefreshTree(cutNode)
                                            ' For each dragged item whose last segment starts with
                                            ' "FD", the name of its parent folder is passed to
                                            ' EditHashTable with True, so "X\Parent\FDItem" passes
                                            ' "Parent". This runs only for a move outside the
                                            ' search tab.
                                            For intCount As Integer = 0 To arrDragDropList.Count - 1
                                                If System.IO.Path.GetFileName(arrDragDropList(intCount)).StartsWith("FD") Then
                                                    MainModule.EditHashTable(System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(arrDragDropList(intCount))), True)
                                                End If
                                            Next intCount
                                        End If
                                        objMain.tbtnPaste.Enabled = False
                                        objMain.mnuPaste.Enabled = False
                                    End If
                                End If
                                MainModule.arrDragDropList.Clear()
                            Else
                                If MainModule.strCutorCopy = "Cut" Then
                                    ' The same parent-name step runs for a completed cut, before
                                    ' the list is cleared.
                                    For intCount As Integer = 0 To arrCutCopyList.Count - 1
                                        If System.IO.Path.GetFileName(arrCutCopyList(intCount)).StartsWith("FD") Then
                                            MainModule.EditHashTable(System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(arrCutCopyList(intCount))), True)
                                        End If
                                    Next intCount
                                    MainModule.arrCutCopyList.Clear()
                                    MainModule.strCutorCopy = ""
                                    objMain.tbtnPaste.Enabled = False
                                    objMain.mnuPaste.Enabled = False
                                End If
                            End If
                            MainModule.blnDragOrCopy = False
                            If objMain.tcMain.SelectedTabPage.Text <> "Search" Then
                                If MainModule.blnClickOnGrid Then
                                    objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                                Else
                                    ' Outside the grid, the recorded cut node is refreshed too
                                    ' when there is one, and then the focused node.
                                    If cutNode IsNot Nothing Then
                                        objMain.RefreshTree(cutNode)
                                    End If
                                    objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                                End If
                            End If
                            Return True
                        Else
                            Return False
                        End If
                End Select
            End If
        Catch exp As Exception
            ' Any exception is logged with WriteLog. The full text is shown only when Show_Error
            ' is set, and the result is False.
            WriteLog(exp.ToString)
            If Show_Error Then
                MsgBox(exp.ToString)
            End If
            Return False
        Finally

            ' The tab page is refilled only when FilePaste is True, and not on the search tab.
            ' SetMainForm and DefaultCursorProf run after every path.
            If FilePaste Then
                If objMain.tcMain.SelectedTabPage.Text <> "Search" Then
                    objMain.FillTabPage()
                End If
            End If
            MainModule.SetMainForm()
            MainModule.DefaultCursorProf()
        End Try
    End Function
#End Region

End Class
End Namespace
