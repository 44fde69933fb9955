' Opens the items selected in the main grid and renames a file or folder, using the grid view and
' tree list on objMain as both input and display. The grid-driven FileOpen resolves each selected
' row to an ID and treats IDs starting with "FL" as files and all others as folders. For files it
' opens one of two local copies: the checked-out copy for the user who holds the checkout,
' otherwise the copy under strDocsPath. Both are opened through the path overload of FileOpen,
' which picks the in-app PDF editor, the default application or the Open With dialog.
' FileOpen_byCharu downloads the file through mySocket instead. Rename rejects a name already used
' among the item's siblings before updating FOLDERSTRUCTURE or CONTAINER.
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports System.IO
Imports VBFCompress
Imports System.Runtime.InteropServices
Imports DranoLia.clsMain
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports Microsoft.Win32
Imports System.ServiceProcess
Imports System.Configuration.Install
Imports System.Management
Imports System.Security.Cryptography
Imports EncryptionUtil
Namespace DranoLia
Partial Public Class clsFile

#Region "Declarations & Properties"
    ''' <summary>
    ''' Win32 GetDriveTypeA from kernel32: takes a root path string and returns the drive type as an
    ''' integer code.
    ''' </summary>
    Public Declare Function GetDriveType Lib "kernel32" Alias "GetDriveTypeA" (ByVal nDrive As String) As Integer

    Public Shared copyStr(0) As String
    Private Shared blnOWRights As Boolean = False
    Private Shared blnPPUpdate As Boolean
    Private Shared arrPPFolder As ArrayList
    Private Shared strPPMsg As String = ""
    ''' <summary>
    ''' A VB array bound of 5 gives six slots, indices 0 to 5.
    ''' </summary>
    Shared rmDrives(5) As String
    Private Shared blnShowOWMsg As Boolean = False
    Public Shared blnCheckinClose As Boolean = False
    Shared strParPath As String = (String.Empty)

#End Region

#Region "File Open"

    ''' <summary>
    ''' Returns True when the loop finishes and also when it stops early on a missing file; it
    ''' returns False only when an exception is logged. blnFromPrev skips the checked-out copy and
    ''' the preview dialog, but the audit event and accessed date are still written.
    ''' </summary>
    Public Shared Function FileOpen(Optional ByVal blnOpenwith As Boolean = False, Optional ByVal blnFromPrev As Boolean = False) As Boolean
        Try
            ' The array holds row handles, which every GetRowCellValue call below uses to read
            ' that row.
            Dim selRows As Array = objMain.gvActiveView.GetSelectedRows
            Dim strExt As String
            Dim arrStr() As String
            Dim strFileName As String
            ' With an Int16 counter, a selection of more than 32767 rows overflows, which lands in
            ' the catch and returns False.
            Dim indx As Int16

            For indx = 0 To selRows.Length - 1
                ' A shortcut row resolves to its LinkTo target, so what follows opens the target
                ' file and stamps the target's ID.
                Dim strID As String

                ' Shortcuts point to the linked file
                If objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("LinkTo")).ToString.Length > 0 Then
                    strID = objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("LinkTo")).ToString()
                Else
                    strID = objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("ID")).ToString
                End If

                ' Only IDs starting with "FL" take the file branch; anything else, including an
                ' empty ID, takes the folder branch.
                If Mid(strID, 1, 2) = "FL" Then
                    If IsFileFolderExist(strID.Substring(0)) Then

                        ' GetPath gets the first ten characters of the ID, and its result is split
                        ' at ">". Element 0 plus the extension of element 1 names the copy under
                        ' strDocsPath, and element 1 is appended to strCheckoutFilePath for the
                        ' checked-out copy. For example, "A>B.docx" gives strDocsPath\A.docx.
                        arrStr = GetPath(strID.Substring(0, 10), "N").Split(">")
                        ' Only the user holding the checkout opens the writable checked-out copy
                        ' (blnReadOnly False). For PDFs, element 0 is passed as strIDPath so the
                        ' in-app editor can be keyed on it.
                        If (IsCheckOut(strID) And IsCheckoutByMe(strID)) AndAlso Not blnFromPrev Then
                            If arrStr(1).ToLower.EndsWith(".pdf") Then
                                Call FileOpen(strCheckoutFilePath.ToString & arrStr(1).ToString, blnOpenwith, False, arrStr(0))
                            Else
                                Call FileOpen(strCheckoutFilePath.ToString & arrStr(1).ToString, blnOpenwith, False, "")
                            End If
                        Else
                            ' strFileName is used only for the name in the audit event below,
                            ' taken without its extension.
                            If objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("LinkTo")).ToString.Length > 0 Then
                                strExt = objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("Name")).ToString
                                ' Drops the shortcut's own extension and keeps the one before it,
                                ' so "Report.docx.lnk" gives ".docx". A name without a dot gives
                                ' no extension.
                                If InStr(strExt, ".") Then strExt = strExt.Substring(0, strExt.LastIndexOf("."))
                                If InStr(strExt, ".") Then
                                    strExt = strExt.Substring(strExt.LastIndexOf("."))
                                Else
                                    strExt = ""
                                End If
                                strFileName = arrStr(0).ToString & strExt
                            Else
                                If InStr(objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("Name")).ToString, ".") Then
                                    ' The row's Path gets the extension of its Name, so a Name of
                                    ' "Plan.xlsx" yields Path & ".xlsx".
                                    strFileName = objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("Path")).ToString & objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("Name")).ToString.Substring(objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("Name")).ToString.LastIndexOf("."))
                                Else
                                    strFileName = objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("Path")).ToString
                                End If
                            End If

                            ' The preview is chosen only for rows with a thumbnail, outside Open
                            ' With, and when the PDF viewer setting or blnFromPrev is on. When
                            ' blnFromPrev is set this branch shows nothing, because the caller is
                            ' already previewing.
                            If objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("Thumbnail")).ToString <> "" And Not blnOpenwith And (useDVPDFView Or blnFromPrev) Then

                                If Not blnFromPrev Then
                                    Dim frmPDF As New frmPreviewPdf(strDocsPath & "\" & arrStr(0).ToString & Path.GetExtension(arrStr(1).ToString), 0, False)
                                    Try
                                        frmPDF.ShowDialog()
                                    Catch ex As Exception
                                        ' A failing dialog triggers OptimizeMemory, and flow still
                                        ' reaches Dispose.
                                        OptimizeMemory()
                                    End Try
                                    frmPDF.Dispose()
                                End If

                            Else
                                ' All other cases open the strDocsPath copy read-only through the
                                ' path overload.
                                Call FileOpen(strDocsPath & "\" & arrStr(0).ToString & Path.GetExtension(arrStr(1).ToString), blnOpenwith, True)
                            End If

                            Call AddEvent(Path.GetFileNameWithoutExtension(strFileName), AuditEvent.OPEN_FILE, False)
                        End If
                        ' The accessed date is stamped in server time for both the checked-out and
                        ' the read-only paths. Single quotes in the ID are doubled to keep the SQL
                        ' literal intact.
                        objDB.cmdExecuteNonQuery("Update container set FILEACCESSEDDATE ='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "' where FILEID ='" & Replace(strID, "'", "''") & "'", Nothing, Nothing)
                        ' The grid cell is updated as well, so the view matches the database
                        ' without a reload.
                        objMain.gvActiveView.SetRowCellValue(selRows(indx), "Accessed Date", GetServerDateTime)
                    Else
                        ' A file that no longer exists produces a warning and Return True, so the
                        ' remaining selected rows are not processed.
                        XtraMessageBox.Show(Message("A156"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return True
                    End If
                Else
                    Dim obj As New clsGrid
                    ' An empty ID marks the row that leads back up, so tree focus moves to the
                    ' parent node and the tab page is refilled.
                    If strID = "" Then
                        ''checks the selected row in the gridview is Root folder & accordingly by making the selected row as the parent row display the root content
                        objMain.trvExplorer.FocusedNode = objMain.trvExplorer.FocusedNode.ParentNode
                        objMain.FillTabPage()
                    Else
                        ''otherwise displays the selected row is folder then display the sub content of that folder when double click on it
                        Dim nodeExpl = objMain.trvExplorer.FocusedNode

                        ' Path is read from the focused row, not from the loop's row handle.
                        Dim strFolderPath = CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path")))
                        FolderOpenByPath(nodeExpl, strFolderPath)
                        objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FOLDERACCESSEDDATE ='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "' where FOLDERID ='" & Replace(strID, "'", "''") & "'", Nothing, Nothing)
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unlike FileOpen, this variant has no checkout branch and no accessed-date update. It
    ''' downloads the file through mySocket, and a missing file is skipped without a message. A
    ''' failed download returns False and stops the remaining rows. When blngrdvw is False, folder
    ''' rows are ignored.
    ''' </summary>
    Public Shared Function FileOpen_byCharu(Optional ByVal blnOpenwith As Boolean = False, Optional ByVal blngrdvw As Boolean = True) As Boolean
        Try
            Dim selRows As Array = objMain.gvActiveView.GetSelectedRows
            Dim strExt As String
            Dim arrStr() As String
            Dim strFileName As String
            Dim indx As Int16

            For indx = 0 To selRows.Length - 1
                Dim strID As String

                ' Shortcuts point to the linked file
                If objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("LinkTo")).ToString.Length > 0 Then
                    strID = objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("LinkTo")).ToString()
                Else
                    strID = objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("ID")).ToString
                End If
                If Mid(strID, 1, 2) = "FL" Then
                    If IsFileFolderExist(strID.Substring(0)) Then
                        arrStr = GetPath(strID.Substring(0, 10), "N").Split(">")

                        If objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("LinkTo")).ToString.Length > 0 Then
                            strExt = objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("Name")).ToString
                            ' There is no dot check here: a Name without a dot gives LastIndexOf
                            ' -1, Substring throws, and the catch returns False.
                            strExt = strExt.Substring(0, strExt.LastIndexOf("."))
                            If InStr(strExt, ".") Then
                                strExt = strExt.Substring(strExt.LastIndexOf("."))
                            Else
                                strExt = ""
                            End If
                            strFileName = arrStr(0).ToString & strExt
                        Else
                            If InStr(objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("Name")).ToString, ".") Then
                                strFileName = objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("Path")).ToString & objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("Name")).ToString.Substring(objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("Name")).ToString.LastIndexOf("."))
                            Else
                                strFileName = objMain.gvActiveView.GetRowCellValue(selRows(indx), objMain.gvActiveView.Columns("Path")).ToString
                            End If
                        End If

                        ' These two mySocket fields are set before DownloadFile, which is given
                        ' only the destination path.
                        mySocket.strSourcePhysicalPath = strFileName.ToString
                        mySocket.strFileNamePath = arrStr(1).ToString

                        ' The destination follows the same rule as in FileOpen:
                        ' strDocsPath\element 0 plus the extension of element 1.
                        If mySocket.DownloadFile(strDocsPath & "\" & arrStr(0).ToString & Path.GetExtension(arrStr(1).ToString), False, False, False) = False Then
                            Return False
                        End If

                        Call AddEvent(Path.GetFileNameWithoutExtension(strFileName), AuditEvent.OPEN_FILE, False)
                    End If
                Else

                    Dim obj As New clsGrid
                    If blngrdvw Then
                        If strID = "" Then
                            ''checks the selected row in the gridview is Root folder & accordingly by making the selected row as the parent row display the root content
                            objMain.trvExplorer.FocusedNode = objMain.trvExplorer.FocusedNode.ParentNode
                            objMain.FillTabPage()
                        Else
                            ''otherwise displays the selected row is folder then display the sub content of that folder when double click on it
                            Dim nodeExpl = objMain.trvExplorer.FocusedNode

                            Dim strFolderPath = CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path")))
                            FolderOpenByPath(nodeExpl, strFolderPath)
                        End If

                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The result type is Object, and the Finally block sets it to True on every path, including
    ''' Exit Function and a handled exception. Setting the attributes to ReadOnly or Normal replaces
    ''' any other attributes the file had. An empty path does nothing and returns True.
    ''' </summary>
    Public Shared Function FileOpen(ByVal strPath As String, Optional ByVal blnOpenwith As Boolean = False, Optional ByVal blnReadOnly As Boolean = True, Optional ByVal strIDPath As String = "")
        Try
            If strPath <> "" Then
                If File.Exists(strPath) = False Then
                    XtraMessageBox.Show(Message("A43"), strDVTitle.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Exit Function still runs the Finally block, so the caller gets True.
                    Exit Function
                End If
                If blnOpenwith = False Then
                    If blnReadOnly = True Then
                        File.SetAttributes(strPath, FileAttributes.ReadOnly)
                    Else
                        File.SetAttributes(strPath, FileAttributes.Normal)
                    End If
                    ' The setting is read from configuration again on each call and converted to
                    ' Boolean.
                    useDVPDFeditor = getXml("useDVPDFeditor")
                    ' Only writable PDFs with the editor setting on go to the in-app editor;
                    ' read-only PDFs and all other files go to Process.Start.
                    If strPath.ToLower.EndsWith(".pdf") And useDVPDFeditor Then
                        If blnReadOnly = False Then

                            ' hstfrmPdfEditor holds one editor per file name of strIDPath, so
                            ' opening the same file again brings its open form to the front.
                            If hstfrmPdfEditor.Contains(Path.GetFileName(strIDPath)) = False Then
                                frmobjpdfeditor = New frmPdfEditor(strIDPath, strPath, False, "")
                                hstfrmPdfEditor.Add(Path.GetFileName(strIDPath), frmobjpdfeditor)
                                frmobjpdfeditor.Show()
                            Else
                                hstfrmPdfEditor(Path.GetFileName(strIDPath)).activate
                            End If
                        Else
                            Process.Start(strPath)
                        End If
                    Else
                        Process.Start(strPath)
                    End If
                Else
                    If blnReadOnly Then
                        File.SetAttributes(strPath, FileAttributes.ReadOnly)
                    Else
                        File.SetAttributes(strPath, FileAttributes.Normal)
                    End If
                    ' Open With runs the Windows OpenAs_RunDLL entry of shell32 through rundll32,
                    ' passing the path.
                    Shell("rundll32.exe shell32.dll,OpenAs_RunDLL " & strPath, AppWinStyle.NormalFocus)
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' Only this exception message leads to the Open With fallback; any other exception is
            ' just logged.
            If ex.Message = "No application is associated with the specified file for this operation" Then
                If blnReadOnly Then
                    File.SetAttributes(strPath, FileAttributes.ReadOnly)
                End If
                Shell("rundll32.exe shell32.dll,OpenAs_RunDLL " & strPath, AppWinStyle.NormalFocus)
            End If
        Finally
            FileOpen = True
        End Try
    End Function
#End Region

#Region "File Rename"
    ''' <summary>
    ''' The new name is read from the focused grid row or tree node, so it must already hold the
    ''' edited text. The method returns True only after an update. A missing item, a duplicate name
    ''' or an exception gives False. An ID with neither the "FD" nor the "FL" prefix reaches End
    ''' Function and returns the Boolean default, False.
    ''' </summary>
    Public Function Rename() As Boolean
        Try
            Dim strName As String, strID As String
            If blnClickOnGrid Then
                strID = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("ID")).ToString
                strName = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Name")
            Else
                strName = objMain.trvExplorer.FocusedNode.Item("Name")
                strID = objMain.trvExplorer.FocusedNode.Item("Path")
                ' A tree node's Path ends with the ID after its last backslash, so "X\Y" yields
                ' "Y".
                If InStr(strID, "\") Then
                    strID = strID.ToString.Substring(strID.LastIndexOf("\") + 1)
                End If
            End If
            If IsFileFolderExist(strID) Then
                If strID.ToString.Substring(0, 2) = "FD" Then
                    ' The duplicate check only covers folders whose FOLDERHEADER equals the tag of
                    ' the renamed folder's parent node: the focused tree node for a grid row, or
                    ' the focused tree node's parent otherwise.
                    Dim strHeader As String
                    If blnClickOnGrid Then
                        strHeader = CStr(objMain.trvExplorer.FocusedNode.Tag)
                    Else
                        strHeader = CStr(objMain.trvExplorer.FocusedNode.ParentNode.Tag)
                    End If
                    ' DuplicateValue returning False means no sibling folder has that name, so the
                    ' update may proceed.
                    If DuplicateValue("FOLDERSTRUCTURE", "FOLDERNAME", strName.ToString, "FOLDERHEADER", strHeader) = False Then
                        ' Single quotes in the name and ID are doubled so the SQL literal stays
                        ' intact.
                        objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FOLDERNAME='" & Replace(strName, "'", "''") & "' where FOLDERID = '" & Replace(strID, "'", "''") & "'", Nothing, Nothing)
                        Return True
                    Else
                        Return False
                    End If
                ElseIf strID.ToString.Substring(0, 2) = "FL" Then
                    ' Files stand only in the grid: the ten characters before the last backslash
                    ' of the row's Path are the ID of the file's folder, among whose files the
                    ' name must be new.
                    Dim strFolder As String = CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Path"))
                    ' For a Path of "R\ABCDEFGHIJ\K", the last backslash is at index 12, so the
                    ' substring starts at 2 and gives "ABCDEFGHIJ". A Path with fewer than ten
                    ' characters before that backslash throws, which returns False.
                    strFolder = strFolder.Substring(strFolder.LastIndexOf("\") - 10, 10)
                    If DuplicateValue("CONTAINER", "FILENAME", strName.ToString, "FOLDERID", strFolder) = False Then
                        ' The same doubling of quotes guards the file's name and ID in the
                        ' CONTAINER update.
                        objDB.cmdExecuteNonQuery("Update container set Filename='" & Replace(strName, "'", "''") & "' where Fileid = '" & Replace(strID, "'", "''") & "'", Nothing, Nothing)
                        Return True
                    Else
                        Return False
                    End If
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function
#End Region


End Class
End Namespace
