' Exports vault items to a local folder and runs an import through the shared upload routine.
' Export takes its items from a caller-supplied list, the focused tree node or the selected grid
' rows. For each file it sends a "DOW5" request over mySocket and downloads the file. For each
' folder it rebuilds the subtree from GETSUBFILEFOLDERLIST rows. Shared state coordinates the
' steps: strDupMsg carries the overwrite answer across items, blnBurningCancel aborts between
' items, and blnClickOnGrid picks the item source. Import resets the shared upload flags, calls
' UploadFile and refreshes the main tab page afterwards.
Imports GalbeRio.ModMain
Imports OpenVault
Imports System.IO
Imports System.ServiceProcess
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo
Imports DevExpress.XtraEditors

Namespace ZenvaVan
Partial Public Class clsFile

    'Export Selected (Multiple) file(s)/folder(s) with path 
    'from Grid to Export Path (Window Explorer)'
    Public Shared Function Export(Optional ByVal ArrSourceObj As System.Array = Nothing, Optional ByVal strDestinationPath As String = "", Optional ByVal blnExport As Boolean = True) As Boolean
        ' Returns True when at least one file was sent for download. It also returns True when no
        ' item list was obtained, as when the folder dialog is not confirmed. It returns False on
        ' a rejected drive, an over-long path, a cancellation, a "Cancel" overwrite answer, zero
        ' counted files or an exception.
        Dim arrAllFileList As System.Array
        ' Starts True and turns False whenever an export-rights check fails, so the A49 warning is
        ' shown once after the loop rather than per item.
        Dim blnCancel As Boolean = True
        Dim i As Byte
        Dim strData As String
        Dim j As Short
        ' The dialog also holds the destination when it is never shown: SelectedPath is copied
        ' from strDestinationPath, and every target path below is built from it.
        Dim FolderBrowserDialog1 = New FolderBrowserDialog
        Dim isCustomSubPath As Boolean = False
        ' Counts only files sent for download, never folders, and decides the final return value.
        Dim count As Integer = 0
        Dim strID As String
        Dim strOID As String

        Try

            ' Both arguments are needed to skip the dialog. In that mode each element is used as a
            ' path string through ToString, not as a grid row handle.
            If (ArrSourceObj IsNot Nothing AndAlso strDestinationPath <> "") Then
                arrAllFileList = ArrSourceObj
                FolderBrowserDialog1.SelectedPath = strDestinationPath.ToString()
            Else


                If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If Not FolderBrowserDialog1.SelectedPath Is Nothing Then
                        CheckDrives()
                        ' Rejects a destination that is exactly one of the rmDrives entries filled
                        ' by CheckDrives. The comparison is an exact string match, so a subfolder
                        ' of such a drive passes.
                        For i = 0 To rmDrives.Length - 1
                            If FolderBrowserDialog1.SelectedPath = rmDrives(i) Then
                                XtraMessageBox.Show(Message("A120"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Function
                            End If
                        Next
                        ' The tree source yields a one-element array holding the node's Path,
                        ' while the grid source yields integer row handles used in later
                        ' GetRowCellValue calls.
                        If blnClickOnGrid = False Then
                            Dim str(0) As String
                            str(0) = objMain.trvExplorer.FocusedNode.Item("Path")
                            arrAllFileList = str
                        Else
                            arrAllFileList = objMain.gvActiveView.GetSelectedRows()

                        End If
                    Else
                        Exit Function
                    End If
                End If
            End If
            ' Reached when the dialog was not confirmed, because arrAllFileList was never
            ' assigned; this counts as success.
            If arrAllFileList Is Nothing Then
                Export = True
                Exit Function
            End If

            ' The maximum is Length - 1 while the bar is incremented once per item. With 3 items
            ' the maximum is 2 and the bar gets three increments.
            objProg = New frmProgress(True)
            objProg.pbcFile.Properties.Maximum = arrAllFileList.Length - 1
            If blnShowProgresbar = True Then
                objProg.Owner = objMain
                objProg.Show()
            End If

            ' Cleared so the first duplicate of this run prompts. The answer then stays in this
            ' shared field between items.
            strDupMsg = ""
            For j = 0 To arrAllFileList.Length - 1
                ' Checked before each top-level item, and again per subfolder row further down. A
                ' set flag closes the progress form and returns False without sending the export
                ' email.
                If blnBurningCancel = True Then
                    Export = False
                    objProg.Close()
                    objProg.Dispose()
                    Exit Function
                End If
                objProg.lblMsg.Text = "Exporting files...  "

                objProg.btnCancel.Update()
                objProg.lblMsg.Update()
                ' strData comes from one of three sources: the supplied list element, column 1 of
                ' the focused tree node, or the grid row's ID cell.
                If (strDestinationPath.ToString() <> "") Then
                    strData = arrAllFileList(j).ToString()
                Else
                    If Not blnClickOnGrid Then
                        strData = objMain.trvExplorer.FocusedNode(1)
                        If (objMain.trvExplorer.FocusedNode(1).Item(objMain.trvExplorer.Columns("SEID"))).ToString IsNot Nothing Then
                            strID = objMain.trvExplorer.FocusedNode(1).Item(objMain.trvExplorer.Columns("SEID")).ToString
                            strOID = objMain.trvExplorer.FocusedNode(1).Item(objMain.trvExplorer.Columns("OWNERID")).ToString
                        Else
                            strID = Nothing
                        End If
                    Else
                        ' Rows with a non-empty LinkTo cell get an empty strData, so the Trim test
                        ' below skips them without a message.
                        If (objMain.gvActiveView.GetRowCellValue(arrAllFileList(j), objMain.gvActiveView.Columns("LinkTo"))).ToString.Length = 0 Then
                            strData = (objMain.gvActiveView.GetRowCellValue(arrAllFileList(j), objMain.gvActiveView.Columns("ID"))).ToString
                        Else
                            strData = ""
                        End If
                        If (objMain.gvActiveView.GetRowCellValue(arrAllFileList(j), objMain.gvActiveView.Columns("SEID"))) IsNot Nothing Then
                            strID = objMain.gvActiveView.GetRowCellValue(arrAllFileList(j), objMain.gvActiveView.Columns("SEID"))
                            strOID = objMain.gvActiveView.GetRowCellValue(arrAllFileList(j), objMain.gvActiveView.Columns("OWNERID"))
                        Else
                            strID = Nothing
                        End If

                    End If
                End If
                ' Keeps only the last backslash segment so the two-letter type prefix can be read.
                ' For example, "FD3\FL12" becomes "FL12".
                If InStr(strData.ToString(), "\") <> 0 Then
                    strData = strData.ToString.Substring(strData.LastIndexOf("\") + 1)
                End If

                If strData.ToString().Trim() <> "" Then
                    ' An item that no longer exists stops the whole loop (Exit For). Later items
                    ' are not processed, but the email and final checks after the loop still run.
                    If (Not IsFileFolderExist(strData.ToString().Trim())) Then
                        XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit For
                    End If
                    ' A "DR" item is replaced by the grid row's Path cell, using arrAllFileList(j)
                    ' as a row handle. The result is then tested for the FL and FD prefixes like
                    ' any other item.
                    If strData.ToString.Substring(0, 2) = "DR" Then
                        strData = (objMain.gvActiveView.GetRowCellValue(arrAllFileList(j), objMain.gvActiveView.Columns("Path"))).ToString()
                    End If
                    'If file to be exported
                    If strData.ToString.Substring(0, 2) = "FL" Then
                        If IsFileFolderExist(strData) Then
                            If FileFolderRight(strID, strOID, RIGHT.EXPORT, strData, Nothing) Then
                                ' GetPath with "N", split on ">", gives the ID path in element 0
                                ' and the name path in element 1. The last segment of the name
                                ' path becomes the local file name.
                                Dim arrFilePath() As String = GetPath(strData, "N").Split(">")
                                ' The overwrite dialog appears only when the target file already
                                ' exists and strDupMsg holds no earlier answer. A persisting "Yes
                                ' All" therefore suppresses later prompts.
                                If File.Exists(FolderBrowserDialog1.SelectedPath & "\" & arrFilePath(1).ToString.Substring(arrFilePath(1).LastIndexOf("\") + 1)) Then
                                    If strDupMsg = "" Then
                                        ' The size shown in the dialog is read from container by
                                        ' the file ID, which is the last segment of the ID path,
                                        ' with apostrophes doubled for the SQL literal.
                                        Dim size As Double = objDB.cmdExecuteScalar("select filesize from container where fileid ='" & arrFilePath(0).Substring(arrFilePath(0).LastIndexOf("\") + 1).Replace("'", "''") & "'", False)
                                        Dim overWriteDialog As New frmOverwrite(arrFilePath(0).Substring(arrFilePath(0).LastIndexOf("\") + 1), FileFolder.File, 0, size, "")
                                        overWriteDialog.ShowDialog()
                                    End If
                                End If
                                ' The file is downloaded when the answer is "Yes" or "Yes All", or
                                ' when no prompt was needed (empty strDupMsg).
                                If strDupMsg = "Yes" Or strDupMsg = "Yes All" Or strDupMsg = "" Then
                                    ' The extension is taken from the name path and appended to
                                    ' the ID path. For example, ID path "FD1\FL9" with name
                                    ' "Docs\a.txt" sends "DOW5FD1\FL9.txt>", and the source path
                                    ' is the same text without ">".
                                    If InStr(arrFilePath(1).ToString().Substring(arrFilePath(1).LastIndexOf("\") + 1), ".") <> 0 Then
                                        mySocket.SendMessage(mySocket.clientsocket, "DOW5" & arrFilePath(0).ToString() & arrFilePath(1).ToString().Substring(arrFilePath(1).LastIndexOf(".")) & ">")
                                        mySocket.strSourcePhysicalPath = arrFilePath(0).ToString() & arrFilePath(1).ToString().Substring(arrFilePath(1).LastIndexOf("."))
                                    Else
                                        mySocket.SendMessage(mySocket.clientsocket, "DOW5" & arrFilePath(0).ToString() & ">")
                                        mySocket.strSourcePhysicalPath = arrFilePath(0).ToString()
                                    End If
                                    ' Incremented before the download runs, so a download that
                                    ' reports failure still counts toward the return value and the
                                    ' email.
                                    count += 1

                                    AddEvent(IO.Path.GetFileName(arrFilePath(0)), AuditEvent.Export, 2)
                                    mySocket.strFileNamePath = FolderBrowserDialog1.SelectedPath & "\" & arrFilePath(1).ToString.Substring(arrFilePath(1).LastIndexOf("\") + 1)
                                    ' RecevieMessage is called only when DownloadFile reports
                                    ' success and blnExport is True.
                                    If mySocket.DownloadFile(True, True) Then
                                        If blnExport Then
                                            mySocket.RecevieMessage()
                                        End If
                                    End If
                                ElseIf strDupMsg = "No" Then
                                    ' "No" skips only this file. It is cleared so the next
                                    ' duplicate prompts again.
                                    strDupMsg = ""
                                ElseIf strDupMsg = "Cancel" Then
                                    ' "Cancel" ends the loop and is left in strDupMsg, which makes
                                    ' the function return False after the email is sent.
                                    Exit For
                                End If
                            Else
                                ' A file without export rights is skipped and only flags the final
                                ' A49 warning.
                                blnCancel = False
                            End If
                        End If

                    ElseIf strData.ToString.Substring(0, 2) = "FD" Then
                        Try
                            Dim arrPath() As String = New String(2) {}
                            arrPath = GetPath(strData, "N").Split(">")

                            ' Folder rights are checked against the shared
                            ' strSecurityID/strOwnerId, not the per-row strID/strOID read above.
                            If FileFolderRight(strSecurityID, strOwnerId, RIGHT.EXPORT, strData, Nothing) Then

                                ' The duplicate test for folders uses the folder's own name under
                                ' the destination and passes a size of 0 to the dialog.
                                If Directory.Exists(FolderBrowserDialog1.SelectedPath & "\" & arrPath(1).Substring(arrPath(1).LastIndexOf("\") + 1)) Then
                                    If strDupMsg = "" Then
                                        Dim overWriteDialog As New frmOverwrite(arrPath(0).Substring(arrPath(0).LastIndexOf("\") + 1), FileFolder.Folder, 0, 0, "")
                                        overWriteDialog.ShowDialog()
                                    End If
                                End If
                                If strDupMsg = "Yes" Or strDupMsg = "Yes All" Or strDupMsg = "" Then
                                    ' Each row provides IDPATH, NAMEPATH and FID for one item in
                                    ' the selected folder's subtree. Apostrophes in the ID are
                                    ' doubled for the SQL literal.
                                    Dim dtb1 As DataTable = objDB.cmdDataTable("Select * from GETSUBFILEFOLDERLIST('" & strData.Replace("'", "''") & "','N')")
                                    For u As Integer = 1 To dtb1.Rows.Count - 1 'First row is assigned for selected folder
                                        If blnBurningCancel = True Then
                                            Export = False
                                            objProg.Close()
                                            objProg.Dispose()
                                            Exit Function
                                        End If
                                        Dim arr(2) As String
                                        arr(0) = dtb1.Rows(u).Item("IDPATH").ToString()
                                        arr(1) = dtb1.Rows(u).Item("NAMEPATH").ToString()

                                        ' A descendant without export rights is skipped silently
                                        ' and, unlike top-level items, does not set blnCancel.
                                        If FileFolderRight(strSecurityID, strOwnerId, RIGHT.EXPORT, dtb1.Rows(u).Item("FID").ToString(), Nothing) Then
                                            ' The branches below rewrite arr(1) into a path
                                            ' relative to the destination, normally keeping the
                                            ' selected folder's name as the top level.
                                            If blnClickOnGrid = False Then
                                                If Not objMain.trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                                                    Try
                                                        ' The parent part of the selected folder's name path
                                                        ' is cut off. For example, with "Root\Proj\Sel" the
                                                        ' prefix "Root\Proj\" (10 chars) is removed, so
                                                        ' "Root\Proj\Sel\a.txt" becomes "Sel\a.txt". Any
                                                        ' exception leaves the full NAMEPATH in place.
                                                        If InStr(arrPath(1).ToString(), "\") <> 0 Then
                                                            arr(1) = arr(1).Substring(arrPath(1).ToString().Substring(0, arrPath(1).LastIndexOf("\") + 1).Length)
                                                        Else
                                                            arr(1) = arr(1)
                                                        End If
                                                    Catch ex As Exception
                                                    End Try
                                                Else
                                                    ' Under an "LC" root the path is cut at the first
                                                    ' path segment equal to the selected folder's name. For
                                                    ' example, "X\Sel\b.txt" becomes "Sel\b.txt".
                                                    arr(1) = arr(1).Substring(("\" & arr(1)).IndexOf("\" & arrPath(1).Substring(arrPath(1).LastIndexOf("\") + 1) & "\"))
                                                End If
                                            Else
                                                If Not objMain.trvExplorer.FocusedNode.RootNode.Tag = "LC" Then

                                                    ' With an explicit list, the item is matched to a
                                                    ' selected grid row by its Path. The cut is at the
                                                    ' index after the last backslash: "Root\Sel" gives
                                                    ' Substring(5), turning "Root\Sel\a.txt" into
                                                    ' "Sel\a.txt".
                                                    If ArrSourceObj IsNot Nothing AndAlso strDestinationPath <> "" Then

                                                        Dim arrNew As Integer() = objMain.gvActiveView.GetSelectedRows()
                                                        For k As Short = 0 To arrNew.Length - 1
                                                            ' When no selected row's Path matches the item,
                                                            ' arr(1) keeps the full NAMEPATH.
                                                            If arrAllFileList(j) = objMain.gvActiveView.GetRowCellValue(arrNew(k), "Path") Then
                                                                If k = 0 Then
                                                                    If InStr(arrPath(1).ToString(), "\") <> 0 Then
                                                                        arr(1) = arr(1).ToString.Substring(arrPath(1).LastIndexOf("\") + 1)
                                                                    Else
                                                                        arr(1) = arr(1)
                                                                    End If

                                                                Else
                                                                    If InStr(arrPath(1).ToString(), "\") <> 0 Then
                                                                        arr(1) = arr(1).ToString.Substring(arrPath(1).LastIndexOf("\") + 1)
                                                                    Else
                                                                        arr(1) = arr(1)
                                                                    End If
                                                                End If
                                                                Exit For
                                                            End If

                                                        Next
                                                    Else
                                                        arr(1) = arr(1)
                                                        If InStr(arrPath(1).ToString(), "\") <> 0 Then
                                                            ' This is the same parent-prefix cut as the tree
                                                            ' branch above, used when the item came through the
                                                            ' dialog.
                                                            arr(1) = arr(1).Substring(arrPath(1).ToString().Substring(0, arrPath(1).LastIndexOf("\") + 1).Length)
                                                        Else
                                                            arr(1) = arr(1)
                                                        End If
                                                    End If

                                                Else
                                                    ' Under an "LC" root in grid mode, the relative path
                                                    ' is emptied, so every target path is the selected
                                                    ' folder followed by "\".
                                                    arr(1) = ""

                                                End If

                                            End If

                                            'Select Case For FOLDER or FILE to be exported
                                            If InStr(arr(0).ToString(), "\") <> 0 Then

                                                ' The item type is the two characters after the last
                                                ' backslash of IDPATH.
                                                Select Case arr(0).Substring(arr(0).LastIndexOf("\") + 1, 2)
                                                    Case "FD" 'Folder to be exported
                                                        'If Folder doesnot exist in exported path, only then create else continue 
                                                        If Not Directory.Exists(FolderBrowserDialog1.SelectedPath & "\" & arr(1).ToString()) Then
                                                            ' A target longer than 256 characters aborts the
                                                            ' entire export. The function returns False without
                                                            ' sending the email or the A49 warning.
                                                            If (FolderBrowserDialog1.SelectedPath & "\" & arr(1).ToString()).Length > 256 Then
                                                                XtraMessageBox.Show(objMain, Message("A99"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                                objProg.Close()
                                                                objProg.Dispose()
                                                                Exit Function
                                                            End If
                                                            Directory.CreateDirectory(FolderBrowserDialog1.SelectedPath & "\" & arr(1).ToString())
                                                        End If
                                                        ' The folder is audited whether it was created here
                                                        ' or already existed.
                                                        AddEvent(arr(0).Substring(arr(0).LastIndexOf("\") + 1), AuditEvent.Export, 2)
                                                    Case "FL" 'File to be exported

                                                        ' Shortcut entries (".lnk" names) are neither
                                                        ' downloaded, counted nor audited.
                                                        If Not Path.GetExtension(arr(1)) = ".lnk" Then
                                                            ' This uses the same extension rule as the
                                                            ' single-file branch: the extension from the name is
                                                            ' appended to the ID path in the "DOW5" request.
                                                            If InStr(arr(1).Substring(arr(1).ToString().LastIndexOf("\") + 1), ".") <> 0 Then
                                                                mySocket.SendMessage(mySocket.clientsocket, "DOW5" & arr(0).ToString() & arr(1).ToString().Substring(arr(1).ToString().LastIndexOf(".")) & ">")
                                                                mySocket.strSourcePhysicalPath = arr(0).ToString() & arr(1).ToString().Substring(arr(1).ToString().LastIndexOf("."))             'Path of the source file'
                                                                mySocket.strFileNamePath = FolderBrowserDialog1.SelectedPath & "\" & arr(1).ToString()
                                                                If mySocket.DownloadFile(True, True) Then
                                                                    If blnExport Then
                                                                        mySocket.RecevieMessage()
                                                                    End If
                                                                End If
                                                            Else
                                                                mySocket.SendMessage(mySocket.clientsocket, "DOW5" & arr(0).ToString() & ">")
                                                                mySocket.strSourcePhysicalPath = arr(0).ToString()
                                                                mySocket.strFileNamePath = FolderBrowserDialog1.SelectedPath & "\" & arr(1).ToString()
                                                                If mySocket.DownloadFile(True, True) Then
                                                                    If blnExport Then
                                                                        mySocket.RecevieMessage()
                                                                    End If
                                                                End If
                                                            End If

                                                            ' Lets pending window messages run between downloads
                                                            ' so the progress form can repaint.
                                                            Application.DoEvents()
                                                            count += 1
                                                            AddEvent(dtb1.Rows(u).Item("FID").ToString(), AuditEvent.Export, 2)

                                                        End If
                                                End Select
                                            Else
                                                ' An IDPATH without a backslash is top-level. At
                                                ' that level only folders are created, and without
                                                ' the length check; files there are not downloaded.
                                                If arr(0).ToString().Substring(0, 2) = "FD" Then
                                                    If Not Directory.Exists((FolderBrowserDialog1.SelectedPath & "\" & arr(1).ToString())) Then
                                                        Directory.CreateDirectory(FolderBrowserDialog1.SelectedPath & "\" & arr(1).ToString())
                                                    End If

                                                End If

                                            End If

                                            Application.DoEvents()

                                        End If

                                    Next
                                End If
                            Else
                                blnCancel = False
                            End If

                        Catch ex As Exception
                            ' A failure inside the folder branch ends the item loop. The email,
                            ' warning and count-based return still run afterwards.
                            WriteLog(ex.ToString())
                            If show_error Then MsgBox(ex.ToString())
                            Exit For
                        End Try
                    End If
                End If
                'To Ensure that Result of dialogbox (Yes/No/Cancel) selected for "File with same already exists.", one time for entire Export Process
                'strDupMsg is cleared in case strDupMsg="Yes/No" in case of duplicate folder also exists and display another dialogbox alert.
                ' But, is cleared only if strDupMsg="Yes/No" in case of file, but will not be clear if strDupMsg=Cancel by the user 
                If strDupMsg = "Yes" Or strDupMsg = "No" Then strDupMsg = ""
                ' The bar advances once per top-level item, not per subfolder row.
                objProg.pbcFile.Increment(1)
                objProg.pbcFile.Update()
            Next
            ' Runs after any loop exit except the early returns, including after an overwrite
            ' "Cancel".
            SendExportEmail(count, arrAllFileList)
            If blnCancel = False Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            objProg.Close()
            objProg.Dispose()
            ' An overwrite "Cancel" returns False even when some files were already downloaded.
            If strDupMsg = "Cancel" Then
                Export = False
                Exit Function
            End If

            ' Only files raise count. Exporting a folder that holds only subfolders creates the
            ' directories yet returns False.
            If count <= 0 Then
                Export = False
                Exit Function
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())

            ' blnFailExport is set only on this unexpected-exception path.
            blnFailExport = True
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when UploadFile does. Every shared duplicate, bypass and version flag is
    ''' reset first so answers from an earlier import cannot carry over.
    ''' </summary>
    Public Shared Function Import() As Boolean
        Try

            'Initailize
            strDupMsg = ""
            strDupFileMsg = ""
            strDupFolderMsg = ""
            strPPMsg = ""
            blnNo = False
            blnBypass = False
            blnCancel = False
            blnDupFile = False
            blnDupFolder = False
            blnPPUpdate = False
            blnCreateVersion = False
            ' A fresh list is created for this run and released in Finally whatever the outcome.
            arrFolderList = New ArrayList
            strBypassFolderList = ""

            If UploadFile() Then
                ' The tab page is not refreshed when the selected tab's Tag is "<Search>" or when
                ' blnScan is set.
                If (objMain.tcmain.SelectedTabPage).Tag <> "<Search>" AndAlso Not blnScan Then
                    objMain.FillTabPage()
                End If
                Return True
            End If
            Return False
        Catch ex As Exception
            WriteLog(ex.ToString())
            ' Exceptions are logged without a message box and reported as False.
            Return False
        Finally
            ' Runs on success, failure and exception alike, so no folder list outlives a single
            ' Import call.
            arrFolderList.Clear()
            arrFolderList = Nothing
        End Try
    End Function
    Public Function Restore(ByVal strFileID As String) As Boolean
        Try


            Return True
        Catch ex As Exception
            WriteLog(ex.ToString())
            Return False
        End Try
    End Function

End Class
End Namespace
