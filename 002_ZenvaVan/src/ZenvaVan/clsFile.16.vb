' Exports items selected in the explorer tree or the active grid to a folder on the client
' machine, downloading each one over the shared socket connection. ExportTo turns the selection
' into an array (one tree node path, or the selected grid row handles) and rejects a destination
' equal to a listed drive. It then walks the items: a file gets a single download, and a folder is
' expanded by a database function into sub-rows that become created directories or downloaded
' files. Progress is driven through SetDeligate, marshalled with objMain.Invoke using codes 1, 2
' and 3. Items whose local path is too long are gathered and shown at the end by
' ShowUnExportedFileList. The shared flags blnFailExport, blnCancelProg and strDupMsg carry
' failure, cancellation and overwrite answers across the run.
Imports DevExpress.XtraEditors

Imports Microsoft.Win32
Imports System.IO
Imports System.Net.Sockets
Imports System.Drawing.Imaging
Imports System.Management
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DVProIPC
Imports GalbeRio.ModMain
Imports System.Data
Imports DevExpress.XtraRichEdit
Imports TaskScheduler
Imports Microsoft.Office.Interop
Namespace ZenvaVan
Partial Public Class clsFile

    ''' <summary>
    ''' Writes into objMain.folDlg.SelectedPath and reports problems through blnFailExport rather
    ''' than a return value. Callers read that flag after the call. Each early exit sets it except
    ''' the one for a missing destination.
    ''' </summary>
    Public Shared Sub ExportTo()
        '''' <summary>
        '''' Export File(s)/Folder(s) according to the input Array(Path string and RowInfo Value) to User Machine Hard disk
        '''' </summary>
        Try
            SetThreadSkin()
            'Check if the Input array is in null or Blank(this case happens when user select the File(s)/Folder(s) from Docsvault Explorer Node).
            Dim SelectedRowInfo As Array = Nothing
            Dim FileRowInfo As Array
            Dim strFilePath As String = ""
            ' When both a row array and a destination path are supplied, the rows are used as
            ' given and the path becomes the dialog's selection. Otherwise the destination is the
            ' dialog's current selection and the items come from the tree or the grid.
            If SelectedRowInfo IsNot Nothing AndAlso strFilePath <> "" Then
                'If the Input array is not in null or Blank(this is case happens when user select the File(s) from Docsvault Window on drag eand drop operation).
                FileRowInfo = SelectedRowInfo 'Copying the File row information
                objMain.folDlg.SelectedPath = strFilePath.ToString
            Else
                'Browse the folder from the User machine which is mapped from Docsvault Server.
                If objMain.folDlg.SelectedPath Is Nothing Then
                    ' Leaves without setting blnFailExport, so a missing destination does not
                    ' count as a failed export.
                    Exit Sub
                Else
                    'Check the selected folder is on Client Machine if it is selected from Local Machine of pc(i.e C:,D:,E:) then load error message.
                    'Purpose of this code to export the file from Server to Server.
                    CheckDrives()
                    ' The check is exact string equality, so only a destination equal to an
                    ' rmDrives entry is refused; a subfolder of that drive passes.
                    For i As Byte = 0 To rmDrives.Length - 1
                        If objMain.folDlg.SelectedPath = rmDrives(i) Then
                            XtraMessageBox.Show(Message("A120"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            blnFailExport = True
                            Exit Sub
                        End If
                    Next
                    If blnClickOnGrid = False Then
                        'Get the File path from the Active Explorer Node, if it is not click on Grid.
                        Dim strPath(0) As String
                        ' Wraps the focused node's Path in a one-element array so the item loop
                        ' below runs exactly once for a tree export.
                        strPath(0) = objMain.trvExplorer.FocusedNode.Item("Path")
                        ' The array stands in for both sources: it holds path strings here and
                        ' grid row handles in the grid case, and the loop reads it accordingly.
                        FileRowInfo = strPath
                    Else
                        'Get the File path from the Active Grid if it is click on grid.
                        FileRowInfo = objMain.gvActiveView.GetSelectedRows
                    End If
                End If
            End If

            'Check if the Input File Row Array is in null or Blank
            If FileRowInfo Is Nothing Then
                ' An empty selection counts as a failed export, so callers see blnFailExport set.
                blnFailExport = True
                Exit Sub
            End If
            Dim RowFilePath As DataRow
            ''''' All file to be export
            Dim FilesFolderDoNotExport As New DataTable
            ' FileFolder holds "FL" or "FD" and FileFolderPath holds the relative local path, so
            ' the closing dialog can list what was skipped for length.
            FilesFolderDoNotExport.Columns.Add("FileFolder")
            FilesFolderDoNotExport.Columns.Add("FileFolderPath")
            'Initializing the Progrss Bar
            Dim objDigi As New Display(AddressOf SetDeligate)
            ' Progress code 1 sets the bar maximum to the last index of the selection, e.g. 3
            ' selected items give a maximum of 2.
            objMain.Invoke(objDigi, 1, FileRowInfo.Length - 1)

            ' The export form is only shown when blnShowProgresbar is set; SetDeligate updates its
            ' controls either way.
            If blnShowProgresbar = True Then
                objMain.objExport.Owner = objMain
                objMain.objExport.Show()
            End If

            ' Clears any overwrite answer left from an earlier run, so the first conflict in this
            ' run prompts again.
            strDupMsg = ""
            ' Clears a cancel request left over from an earlier run so it does not stop this one.
            blnCancelProg = False

            'Used to count of Exported File for Sending Mail Notification
            Dim ExportedFileCount As Integer = 0
            ' Turns false when any top-level rights check fails; the loop keeps going and the
            ' warning is shown once, after the loop.
            Dim bDownloadsucess As Boolean = True
            ' Not reassigned in this method, so every successful DownloadFile call below is
            ' followed by RecevieMessage.
            Dim sPercentage As Boolean = True
            Dim strLvFileFolderPath As String
            Dim objLvFolderID As String
            Dim objLvFolderOwnerID As String
            'Export all the selected File(s)/Folder(s) one by one
            For i As Short = 0 To FileRowInfo.Length - 1
                ' Cancellation is checked once per top-level item and the flag is reset when
                ' consumed. Items already exported stay on disk, and the email and skipped-list
                ' steps after the loop still run.
                If blnCancelProg Then
                    blnCancelProg = False
                    Exit For
                End If
                Dim objDig As New Display(AddressOf SetDeligate)
                ' Progress code 2 refreshes the status label and the cancel button before each
                ' item.
                objMain.Invoke(objDig, 2, 0)

                ' strFilePath is only non-empty in the branch that takes a supplied row array, so
                ' in that case each array entry is already a path string.
                If strFilePath.ToString <> "" Then
                    'Get File path in case of Drag and Drop from Docsvault Grid
                    strLvFileFolderPath = FileRowInfo(i).ToString
                Else
                    If blnClickOnGrid = False Then
                        ' Takes the focused node's value at column index 1 as the item path; every
                        ' pass of the loop reads the same node.
                        strLvFileFolderPath = objMain.trvExplorer.FocusedNode(1)
                        If objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("SEID").FieldName).ToString Is Nothing = False Then
                            objLvFolderID = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("SEID").FieldName).ToString
                            objLvFolderOwnerID = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("OWNERID").FieldName).ToString
                        Else
                            objLvFolderID = Nothing
                        End If
                    Else
                        ' A grid row with a non-empty LinkTo gets an empty path, so the Trim test
                        ' below skips it without downloading or counting it.
                        If objMain.gvActiveView.GetRowCellValue(FileRowInfo(i), objMain.gvActiveView.Columns("LinkTo")).ToString.Length = 0 Then
                            strLvFileFolderPath = objMain.gvActiveView.GetRowCellValue(FileRowInfo(i), objMain.gvActiveView.Columns("ID")).ToString
                        Else
                            strLvFileFolderPath = ""
                        End If
                        ' SEID and OWNERID feed the FileFolderRight checks below; without an SEID
                        ' the folder id passed is Nothing.
                        If objMain.gvActiveView.GetRowCellValue(FileRowInfo(i), objMain.gvActiveView.Columns("SEID")) Is Nothing = False Then
                            objLvFolderID = objMain.gvActiveView.GetRowCellValue(FileRowInfo(i), objMain.gvActiveView.Columns("SEID"))
                            objLvFolderOwnerID = objMain.gvActiveView.GetRowCellValue(FileRowInfo(i), objMain.gvActiveView.Columns("OWNERID"))
                        Else
                            objLvFolderID = Nothing
                        End If
                    End If
                End If
                ' Keeps only the text after the last backslash, e.g. "X\Y\FL12" becomes "FL12", so
                ' the prefix tests below see the item id itself.
                If InStr(strLvFileFolderPath.ToString, "\") <> 0 Then
                    strLvFileFolderPath = strLvFileFolderPath.ToString.Substring(strLvFileFolderPath.LastIndexOf("\") + 1)
                End If


                ' Empty ids are skipped, but the progress bar still steps for them at the end of
                ' the pass.
                If strLvFileFolderPath.ToString.Trim <> "" Then
                    ' A missing item shows a message and ends the whole loop; items exported
                    ' before it remain, and post-loop reporting still runs.
                    If IsFileFolderExist(strLvFileFolderPath.ToString.Trim) = False Then
                        XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit For
                    Else
                        'Get File path in case of export from Search and Docsvault Grid 
                        If strLvFileFolderPath.ToString.Substring(0, 2) = "DR" Then

                            ' A "DR" id is replaced by the grid row's Path, and the result is
                            ' tested again for the "FL" and "FD" prefixes below.
                            strLvFileFolderPath = objMain.gvActiveView.GetRowCellValue(FileRowInfo(i), objMain.gvActiveView.Columns("Path")).ToString
                        End If

                        'Download File
                        If strLvFileFolderPath.ToString.Substring(0, 2) = "FL" Then
                            'TS 27/05/2010: Compare File Name not complete path
                            If IsFileFolderExist(strLvFileFolderPath) = True Then
                                ' Checks the export right for this file; a refusal only marks
                                ' bDownloadsucess false and the loop moves to the next item.
                                If FileFolderRight(objLvFolderID, objLvFolderOwnerID, RIGHT.EXPORT, strLvFileFolderPath, Nothing) = True Then
                                    ' Splitting GetPath on ">" gives an id path in element 0 and a
                                    ' name path in element 1. The last segment of element 0 is the
                                    ' container fileid, and the last segment of element 1 is the
                                    ' local file name.
                                    Dim arrFilePath() As String = GetPath(strLvFileFolderPath, "N").Split(">")

                                    ' The destination is the selected folder, a backslash and the
                                    ' file name. With "D:\Exports" (10 chars), a 246-char name
                                    ' gives 257 > 256, so the file is recorded as "FL" and
                                    ' skipped.
                                    If (objMain.folDlg.SelectedPath + "\" + arrFilePath(1).ToString.Substring(arrFilePath(1).LastIndexOf("\") + 1)).Length > 256 Then
                                        RowFilePath = FilesFolderDoNotExport.NewRow
                                        RowFilePath.Item("FileFolder") = "FL"
                                        RowFilePath.Item("FileFolderPath") = arrFilePath(1).ToString.Substring(arrFilePath(1).LastIndexOf("\") + 1)
                                        FilesFolderDoNotExport.Rows.Add(RowFilePath)
                                    Else
                                        ' A local file with the same name prompts only while no
                                        ' answer is stored, so a stored "Yes All" skips every
                                        ' later prompt in this run.
                                        If File.Exists(objMain.folDlg.SelectedPath & "\" & arrFilePath(1).ToString.Substring(arrFilePath(1).LastIndexOf("\") + 1)) = True Then
                                            If strDupMsg = "" Then
                                                ' Reads the stored file size for the overwrite
                                                ' dialog, doubling single quotes so the id stays
                                                ' inside the SQL literal.
                                                Dim lngFileSize As Double = objDB.cmdExecuteScalar("select filesize from container where fileid ='" & arrFilePath(0).Substring(arrFilePath(0).LastIndexOf("\") + 1).Replace("'", "''") & "'", False)
                                                Dim objOverW As New frmOverwrite(arrFilePath(0).Substring(arrFilePath(0).LastIndexOf("\") + 1), 0, 0, lngFileSize, "")
                                                objOverW.ShowDialog()
                                            End If
                                        End If
                                        ' Downloads when the answer is Yes, Yes All, or empty (no
                                        ' conflict was found or no prompt was shown).
                                        If strDupMsg = "Yes" Or strDupMsg = "Yes All" Or strDupMsg = "" Then

                                            'Export FIle(s) from Docsvault Network on Hard disk of Users machine
                                            If InStr(arrFilePath(1).ToString.Substring(arrFilePath(1).LastIndexOf("\") + 1), ".") Then
                                                ' When the name has a dot, the extension from the
                                                ' last dot is appended to the id path in both the
                                                ' request and strSourcePhysicalPath, e.g. id path
                                                ' "..\FL12" with "report.pdf" gives "..\FL12.pdf".
                                                mySocket.SendMessage(mySocket.clientsocket, "DOW5" & arrFilePath(0).ToString & arrFilePath(1).ToString.Substring(arrFilePath(1).LastIndexOf(".")) & ">")
                                                mySocket.strSourcePhysicalPath = arrFilePath(0).ToString & arrFilePath(1).ToString.Substring(arrFilePath(1).LastIndexOf("."))
                                            Else
                                                mySocket.SendMessage(mySocket.clientsocket, "DOW5" & arrFilePath(0).ToString & ">")
                                                mySocket.strSourcePhysicalPath = arrFilePath(0).ToString
                                            End If

                                            ' Counted and audited as soon as the request is sent,
                                            ' before DownloadFile reports its outcome; the count
                                            ' goes to SendExportEmail.
                                            ExportedFileCount += 1
                                            AddEvent(System.IO.Path.GetFileName(arrFilePath(0)), AuditEvent.Export, 2)

                                            ' The local target is set after the request is sent
                                            ' and before DownloadFile, which reads both socket
                                            ' path fields.
                                            mySocket.strFileNamePath = objMain.folDlg.SelectedPath & "\" & arrFilePath(1).ToString.Substring(arrFilePath(1).LastIndexOf("\") + 1)
                                            If mySocket.DownloadFile(True, True) Then
                                                If sPercentage = True Then mySocket.RecevieMessage()
                                            End If
                                        ElseIf strDupMsg = "No" Then
                                            ' "No" skips only this file; clearing the answer makes
                                            ' the next conflict prompt again.
                                            strDupMsg = ""
                                        ElseIf strDupMsg = "Cancel" Then
                                            ' Cancel in the overwrite dialog ends the item loop,
                                            ' but the email, warning and skipped-list steps after
                                            ' it still run.
                                            Exit For
                                        End If
                                    End If
                                Else
                                    bDownloadsucess = False
                                End If
                            End If
                            'Downlod Folder
                        ElseIf strLvFileFolderPath.ToString.Substring(0, 2) = "FD" Then
                            ' The folder branch has its own handler: an error here is logged and
                            ' ends the item loop instead of reaching the outer Catch, so
                            ' blnFailExport is not set.
                            Try
                                ' The three-slot array is replaced by the Split result on the next
                                ' line, so its length comes from GetPath.
                                Dim strFileArray(2) As String
                                strFileArray = GetPath(strLvFileFolderPath, "N").Split(">")

                                If FileFolderRight(objLvFolderID, objLvFolderOwnerID, RIGHT.EXPORT, strLvFileFolderPath, Nothing) = True Then
                                    ' An existing local folder with the same name triggers the
                                    ' overwrite dialog in its folder mode (second argument 1).
                                    If Directory.Exists(objMain.folDlg.SelectedPath & "\" & strFileArray(1).Substring(strFileArray(1).LastIndexOf("\") + 1)) = True Then
                                        If strDupMsg = "" Then
                                            Dim objOverW As New frmOverwrite(strFileArray(0).Substring(strFileArray(0).LastIndexOf("\") + 1), 1, 0, 0, "")
                                            objOverW.ShowDialog()
                                        End If
                                    End If
                                    If strDupMsg = "Yes" Or strDupMsg = "Yes All" Or strDupMsg = "" Then
                                        Dim dtSubFiles As DataTable
                                        ' Returns one row per folder and file under the selected
                                        ' folder, with IDPATH, NAMEPATH and FID columns; the
                                        ' single quotes in the id are doubled for the SQL literal.
                                        dtSubFiles = objDB.cmdDataTable("Select * from GETSUBFILEFOLDERLIST('" & strLvFileFolderPath.Replace("'", "''") & "','N')")
                                        For j As Integer = 0 To dtSubFiles.Rows.Count - 1


                                            ' Cancelling inside a folder ends the whole method at
                                            ' once and sets blnFailExport. Unlike the top-level
                                            ' check, this skips SendExportEmail, the rights
                                            ' warning and the skipped-path list.
                                            If blnCancelProg Then
                                                blnCancelProg = False
                                                blnFailExport = True
                                                Exit Sub
                                            End If

                                            Dim ArrSubFiles(2) As String
                                            ArrSubFiles(0) = dtSubFiles.Rows(j).Item("IDPATH").ToString
                                            ArrSubFiles(1) = dtSubFiles.Rows(j).Item("NAMEPATH").ToString


                                            ' Each sub-item is checked by its own FID with empty
                                            ' folder and owner ids. A refused sub-item is skipped
                                            ' without touching bDownloadsucess.
                                            If FileFolderRight("", "", RIGHT.EXPORT, dtSubFiles.Rows(j).Item("FID").ToString, Nothing) Then
                                                If blnClickOnGrid = False Then
                                                    ' Outside the "LC" root the parent prefix of the
                                                    ' folder's name path is cut off, so the local tree
                                                    ' starts at the selected folder. With "Vault\Docs\B"
                                                    ' the 11-char prefix "Vault\Docs\" turns
                                                    ' "Vault\Docs\B\x.pdf" into "B\x.pdf".
                                                    If objMain.trvExplorer.FocusedNode.RootNode.Tag <> "LC" Then

                                                        ' If the cut fails, the exception is swallowed and
                                                        ' NAMEPATH is used unchanged, so the item is created
                                                        ' under its full name path.
                                                        Try
                                                            If InStr(strFileArray(1).ToString, "\") <> 0 Then
                                                                ArrSubFiles(1) = ArrSubFiles(1).Substring(strFileArray(1).ToString.Substring(0, strFileArray(1).LastIndexOf("\") + 1).Length)
                                                            Else
                                                                ArrSubFiles(1) = ArrSubFiles(1)
                                                            End If
                                                        Catch ex As Exception

                                                        End Try
                                                    Else
                                                        'Downlod and add the Specific folder on Grid and All file category on Main Grid
                                                        Dim strExportFolderID As String = FileRowInfo(i).substring(FileRowInfo(i).lastindexof("\") + 1)
                                                        ' Under the "LC" root the folder is resolved again
                                                        ' from the id at the end of the current array entry,
                                                        ' and its name path gives the prefix to cut.
                                                        Dim arrExportFolder() As String = GetPath(strExportFolderID, "N").Split(">")
                                                        Dim strExportFolderNamePath As String = arrExportFolder(1)
                                                        arrExportFolder(1) = arrExportFolder(1).Substring(arrExportFolder(1).LastIndexOf("\") + 1)
                                                        ' NAMEPATH is cut after the folder's parent
                                                        ' prefix. For example, folder "Vault\B" turns
                                                        ' "Vault\B\x.pdf" into "B\x.pdf".
                                                        ArrSubFiles(1) = ArrSubFiles(1).ToString.Substring(strExportFolderNamePath.LastIndexOf("\") + 1)
                                                    End If
                                                Else
                                                    ' For a grid export, the same relative-path rule
                                                    ' applies unless the tree's root is tagged "LC".
                                                    If objMain.trvExplorer.FocusedNode.RootNode.Tag <> "LC" Then
                                                        'Export the Folder with ALL the File(s)and its folder ONLY on Docsvault main Grid.
                                                        If SelectedRowInfo IsNot Nothing AndAlso strFilePath <> "" Then
                                                            Dim IndexOfRows As Integer()
                                                            IndexOfRows = objMain.gvActiveView.GetSelectedRows
                                                            ' Only used when a row array was supplied: finds the
                                                            ' selected grid row whose Path equals this item.
                                                            For ir As Short = 0 To IndexOfRows.Length - 1

                                                                ' NAMEPATH is cut at the last occurrence of that
                                                                ' row's Name, so the local path starts at the
                                                                ' folder's own name.
                                                                If FileRowInfo(i) = objMain.gvActiveView.GetRowCellValue(IndexOfRows(ir), "Path") Then
                                                                    If ir = 0 Then
                                                                        If InStr(strFileArray(1).ToString, "\") <> 0 Then
                                                                            ArrSubFiles(1) = ArrSubFiles(1).ToString.Substring(ArrSubFiles(1).LastIndexOf(objMain.gvActiveView.GetRowCellValue(IndexOfRows(ir), objMain.gvActiveView.Columns("Name"))))
                                                                        Else
                                                                            ArrSubFiles(1) = ArrSubFiles(1)
                                                                        End If
                                                                        Exit For
                                                                    Else
                                                                        ArrSubFiles(1) = ArrSubFiles(1).ToString.Substring(ArrSubFiles(1).LastIndexOf(objMain.gvActiveView.GetRowCellValue(IndexOfRows(ir), objMain.gvActiveView.Columns("Name"))))
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            Next
                                                        Else
                                                            ' In the usual grid case the parent prefix is
                                                            ' stripped exactly as in the tree branch.
                                                            ArrSubFiles(1) = ArrSubFiles(1)
                                                            If InStr(strFileArray(1).ToString, "\") <> 0 Then
                                                                ArrSubFiles(1) = ArrSubFiles(1).Substring(strFileArray(1).ToString.Substring(0, strFileArray(1).LastIndexOf("\") + 1).Length)
                                                            Else
                                                                ArrSubFiles(1) = ArrSubFiles(1)
                                                            End If
                                                        End If
                                                    Else
                                                        'Exprt only the Selected Folder on Search Grid.
                                                        ArrSubFiles(1) = ""
                                                    End If
                                                End If 'End of Grid click code 

                                                ' When IDPATH contains a backslash, the prefix of
                                                ' its last segment decides whether the row is a
                                                ' folder ("FD") or a file ("FL").
                                                If InStr(ArrSubFiles(0).ToString, "\") <> 0 Then
                                                    'Create Folder on Hard disk of Users machine for only the Empty Folder
                                                    'TS 27/05/2010: Compare Folder name not path
                                                    If ArrSubFiles(0).Substring(ArrSubFiles(0).LastIndexOf("\") + 1, 2) = "FD" Then
                                                        ' A folder is created only when absent; this branch
                                                        ' allows up to 256 characters, while the file branch
                                                        ' and the no-backslash branch use 250.
                                                        If System.IO.Directory.Exists(objMain.folDlg.SelectedPath & "\" & ArrSubFiles(1).ToString) = False Then
                                                            If (objMain.folDlg.SelectedPath & "\" & ArrSubFiles(1).ToString).Length > 256 Then
                                                                RowFilePath = FilesFolderDoNotExport.NewRow
                                                                RowFilePath.Item("FileFolder") = "FD"
                                                                RowFilePath.Item("FileFolderPath") = ArrSubFiles(1).ToString
                                                                FilesFolderDoNotExport.Rows.Add(RowFilePath)
                                                                ' An over-long folder is recorded and the loop moves
                                                                ' to the next sub-row; files inside it still get
                                                                ' their own length checks.
                                                                Continue For
                                                            Else
                                                                System.IO.Directory.CreateDirectory(objMain.folDlg.SelectedPath & "\" & ArrSubFiles(1).ToString)
                                                            End If
                                                        End If

                                                        ' A folder sub-row is audited with the last segment
                                                        ' of its id path, whether or not it had to be
                                                        ' created.
                                                        AddEvent(ArrSubFiles(0).Substring(ArrSubFiles(0).LastIndexOf("\") + 1), AuditEvent.Export, 2)
                                                    ElseIf ArrSubFiles(0).Substring(ArrSubFiles(0).LastIndexOf("\") + 1, 2) = "FL" Then
                                                        ' ".lnk" entries are never downloaded, counted or
                                                        ' audited.
                                                        If System.IO.Path.GetExtension(ArrSubFiles(1)) <> ".lnk" Then
                                                            ' Any local path over 250 characters is recorded as
                                                            ' "FL" and skipped.
                                                            If (objMain.folDlg.SelectedPath & "\" & ArrSubFiles(1).ToString).Length > 250 Then
                                                                RowFilePath = FilesFolderDoNotExport.NewRow
                                                                RowFilePath.Item("FileFolder") = "FL"
                                                                RowFilePath.Item("FileFolderPath") = ArrSubFiles(1).ToString
                                                                FilesFolderDoNotExport.Rows.Add(RowFilePath)
                                                                Continue For
                                                            Else
                                                                'Export FIle(s) from Docsvault Network on Hard disk of Users machine
                                                                If InStr(ArrSubFiles(1).Substring(ArrSubFiles(1).ToString.LastIndexOf("\") + 1), ".") Then
                                                                    mySocket.SendMessage(mySocket.clientsocket, "DOW5" & ArrSubFiles(0).ToString & ArrSubFiles(1).ToString.Substring(ArrSubFiles(1).ToString.LastIndexOf(".")) & ">")
                                                                    mySocket.strSourcePhysicalPath = ArrSubFiles(0).ToString & ArrSubFiles(1).ToString.Substring(ArrSubFiles(1).ToString.LastIndexOf("."))
                                                                    mySocket.strFileNamePath = objMain.folDlg.SelectedPath & "\" & ArrSubFiles(1).ToString
                                                                    If mySocket.DownloadFile(True, True) Then
                                                                        If sPercentage = True Then mySocket.RecevieMessage()
                                                                    End If
                                                                Else
                                                                    mySocket.SendMessage(mySocket.clientsocket, "DOW5" & ArrSubFiles(0).ToString & ">")
                                                                    mySocket.strSourcePhysicalPath = ArrSubFiles(0).ToString
                                                                    mySocket.strFileNamePath = objMain.folDlg.SelectedPath & "\" & ArrSubFiles(1).ToString
                                                                    If mySocket.DownloadFile(True, True) Then
                                                                        If sPercentage = True Then mySocket.RecevieMessage()
                                                                    End If
                                                                End If
                                                                ' Counted after the download call whether or not
                                                                ' DownloadFile succeeded.
                                                                ExportedFileCount += 1
                                                                ' A file sub-row is audited by its FID, whereas a
                                                                ' folder sub-row is audited by its id path.
                                                                AddEvent(dtSubFiles.Rows(j).Item("FID").ToString, AuditEvent.Export, 2)
                                                                ' Pumps the message queue between downloads so the
                                                                ' export form repaints during a long folder.
                                                                Application.DoEvents()
                                                                Application.DoEvents()
                                                            End If
                                                        End If
                                                    End If
                                                Else
                                                    ' An id path without a backslash is handled only
                                                    ' when it names a folder; other such rows are passed
                                                    ' over.
                                                    If ArrSubFiles(0).ToString.Substring(0, 2) = "FD" Then
                                                        If System.IO.Directory.Exists(objMain.folDlg.SelectedPath & "\" & ArrSubFiles(1).ToString) = False Then
                                                            If (objMain.folDlg.SelectedPath & "\" & ArrSubFiles(1).ToString).Length > 250 Then
                                                                RowFilePath = FilesFolderDoNotExport.NewRow
                                                                RowFilePath.Item("FileFolder") = "FD"
                                                                RowFilePath.Item("FileFolderPath") = ArrSubFiles(1).ToString
                                                                FilesFolderDoNotExport.Rows.Add(RowFilePath)
                                                                Continue For
                                                            Else
                                                                System.IO.Directory.CreateDirectory(objMain.folDlg.SelectedPath & "\" & ArrSubFiles(1).ToString)
                                                            End If
                                                        End If
                                                        ' Here the whole IDPATH is used as the audit id,
                                                        ' since it has no parent segments to strip.
                                                        AddEvent(ArrSubFiles(0).ToString, AuditEvent.Export, 2)
                                                    End If
                                                End If
                                                ' Pumps messages after each sub-row so the window
                                                ' stays responsive and blnCancelProg can change
                                                ' before the next row.
                                                Application.DoEvents()
                                            End If
                                        Next
                                    End If
                                Else
                                    bDownloadsucess = False
                                End If
                            Catch ex As Exception
                                WriteLog(ex.ToString)
                                If show_error = True Then MsgBox(ex.ToString)
                                Exit For
                            End Try
                        End If
                    End If 'Check Here idf file exist or not  
                End If

                ' Per-item answers are cleared so the next conflict prompts again, while "Yes All"
                ' persists for the rest of the run.
                If strDupMsg = "Yes" Or strDupMsg = "No" Then
                    strDupMsg = ""
                End If
                Dim obj As New Display(AddressOf SetDeligate)
                ' Progress code 3 steps the bar once for each top-level item, including items that
                ' were skipped.
                objMain.Invoke(obj, 3, 0)
            Next
            ' Receives the running count and the selection array after the loop ends, whether it
            ' finished or was cancelled.
            SendExportEmail(ExportedFileCount, FileRowInfo)
            ' Refused rights produce one warning for the whole run and mark the export as failed.
            If bDownloadsucess = False Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                blnFailExport = True
            End If
            ' The skipped-path list is shown on objMain's thread through Invoke and only when at
            ' least one item was too long.
            If FilesFolderDoNotExport.Rows.Count > 0 Then
                Dim objDig As New DisplayForm(AddressOf ShowUnExportedFileList)
                objMain.Invoke(objDig, FilesFolderDoNotExport)
            End If
        Catch ex As Exception
            ' Any unhandled error marks the export as failed and is logged; the message box
            ' appears only when show_error is set.
            blnFailExport = True
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Runs on objMain's thread through the DisplayForm delegate and shows the skipped items in a
    ''' modal list.
    ''' </summary>
    Private Shared Sub ShowUnExportedFileList(ByVal dt As DataTable)
        Try
            Dim frm As New frmErrorFileList(dt)
            frm.ShowDialog()
            ' Disposing after ShowDialog returns releases the form, since a modal form is not
            ' disposed when it closes.
            frm.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Shared Sub SendExportEmail(ByVal ExportedFileCount As Integer, ByVal arrSelectObj As System.Array)
        Try

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches progress updates by code: 1 sets the bar maximum, 2 refreshes the status text, 3
    ''' steps the bar. Any other code does nothing.
    ''' </summary>
    Private Shared Sub SetDeligate(ByVal intNo As Integer, ByVal intLength As Integer)
        Try
            Select Case intNo
                Case 1
                    objMain.objExport.pbcFile.Properties.Maximum = intLength
                Case 2
                    objMain.objExport.lblMsg.Text = "Exporting files...  "
                    ' Update repaints the controls at once, because the export loop only pumps
                    ' messages inside folders.
                    objMain.objExport.btnCancel.Update()
                    objMain.objExport.lblMsg.Update()
                Case 3
                    ' Each call advances the bar by one; ExportTo makes one such call per
                    ' top-level item.
                    objMain.objExport.pbcFile.Increment(1)
                    objMain.objExport.pbcFile.Update()
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub


End Class
End Namespace
