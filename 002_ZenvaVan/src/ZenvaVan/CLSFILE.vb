' Opens documents and folders chosen in the main window and renames files and folders in the
' database. The first FileOpen overload walks the selected grid rows, the ids passed in, or the
' single id in ViewAddins. For each file it checks rights and that the record exists, then either
' opens the user's checked-out copy or has the socket download a fresh copy. It hands the local
' path to the second overload, which starts the associated application, the Open With dialog or
' the PDF editor form. Folder ids move the explorer tree instead. Rename takes the new name from
' the focused row or node, and DuplicateValue refuses names already used at the same level.
Imports GalbeRio.ModMain
Imports System.IO
Imports System.Data.SqlClient
Imports ZenvaVan.ModMunipulation
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports System.Management
Imports ZenvaVan.ModDatabase
Imports DevExpress.XtraTreeList.Nodes
Imports System.ServiceProcess
Imports GdPicture
Imports Microsoft.Office.Interop
Imports DVProIPC
Imports DevExpress.XtraPrinting
Imports System.Net.Mail


Namespace ZenvaVan
Partial Public Class clsFile

#Region "Global variable"
    Private Shared strDestPath As String 'Destination folder path
    Private Shared blnDupFolder As Boolean 'True=User want to copy folder into an exiting folder
    Private Shared blnDupFile As Boolean 'True=User want to copy folder into an exiting folder
    Public Shared strMaxFileID As String 'Store Max File ID
    Private Shared blnsocketConnect As String 'True=User conected with server otherwise not
    Private Shared blnNo As Boolean 'True=User clicked no when promt for same name file or folder 
    Private Shared blnBypass As Boolean 'True= user clicked skip all button
    Private Shared blnCancel As Boolean 'True=user clicked cancel button
    Private Shared arrFolderList As ArrayList  'Store bypassed list of the folder
    Private Shared strBypassFolderList As String
    Private Shared strFolderHeaderIDPath As String
    Private Shared strFolderHeaderID As String ' Copied folder id
    Private Shared arrDeleteFolderList As ArrayList  'Store folder list which need to be delete after completion move operation
    Private Shared sqlStr As String 'Store sql query
    Private Shared clsVer As clsVer_Audit ' Ver object
    Private Shared arrSource As ArrayList 'This variable store source folder files and folder list
    Private Shared arrDestination As ArrayList 'This variable store Destination folder files and folder list
    Private Shared CurrentVnotes As String
    Private Shared blnPPUpdate As Boolean
    Private Shared blnProfileCreationRight As Boolean
    Private Shared dsNotDoneFileFolders As DataSet
    Private Shared strOwnerId As String
    Private Shared strSecurityID As String

#End Region

#Region "Api related function"
    ''' <summary>
    ''' Declares the kernel32 GetDriveTypeA entry, which takes a root path string such as "C:\" and
    ''' returns an integer drive-type code.
    ''' </summary>
    Public Declare Function GetDriveType Lib "kernel32" Alias "GetDriveTypeA" (ByVal nDrive As String) As Integer
#End Region

#Region "Open File"
    ''' <summary>
    ''' Declared with upper bound 0, so the array holds exactly one string slot.
    ''' </summary>
    Public Shared copyStr(0) As String

    Private Shared blnOWRights As Boolean = False

    Private Shared strPPMsg As String = ""
    ''' <summary>
    ''' With the string literal "1" assigned to a Char, the field holds the single character '1'.
    ''' </summary>
    Private Shared strUPDecision As Char = "1"

    ''' <summary>
    ''' Upper bound 5 gives six slots, indices 0 through 5.
    ''' </summary>
    Private Shared rmDrives(5) As String
    Private Shared blnShowOWMsg As Boolean = False
    Public Shared blnCheckinClose As Boolean = False
    Private Shared arrdepend_files_Names As New ArrayList
    Private Shared strParPath As String = String.Empty

    ''' <summary>
    ''' Function use for open a file
    ''' </summary>
    ''' <param name="blnOpenwith">If user wnat to open with Specific View, set it to false, 
    ''' If user wnat to open with Associated Application, set it to true by default will be open with Associated Application</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FileOpen(Optional ByVal blnOpenwith As Boolean = False, Optional ByRef ViewAddins As String = "", Optional ByVal arrfileids As Array = Nothing, Optional ByVal blnversion As Boolean = False) As Boolean
        ' Returns True when the loop finishes, when a download fails, when a file record is
        ' missing, or when ViewAddins reports the file in use. Returns False when rights are
        ' refused or any exception is caught, so one bad selection stops the rest.
        Try
            Dim myFileId As String = Nothing
            Dim myfolderid As String = Nothing
            Dim myOwnerid As String
            Dim arrFileSelected As System.Array
            ' A single id in ViewAddins makes the loop run once; the one-element Integer array
            ' only sets Length to 1, and its value is never read.
            If ViewAddins <> "" Then
                myFileId = ViewAddins
                arrFileSelected = New Integer(0) {}
            Else
                If arrfileids Is Nothing Then
                    arrFileSelected = objMain.gvActiveView.GetSelectedRows
                Else
                    arrFileSelected = arrfileids
                End If
            End If
            Dim i As Short
            Dim arrfilefolder() As String
            Dim strPath As String
            Dim strSourcePath As String
            Dim verpath As String
            Dim selectedversionrecd As String
            For i = 0 To arrFileSelected.Length - 1
                If ViewAddins <> "" Then
                    myFileId = ViewAddins
                Else
                    ' Check permission of the file when user double click from help view 
                    If arrfileids Is Nothing Then
                        ' A non-empty LinkTo cell marks a link row, so the linked target's id is
                        ' opened rather than the row's own ID.
                        If (objMain.gvActiveView.GetRowCellValue(arrFileSelected(i), objMain.gvActiveView.Columns("LinkTo"))).ToString.Length > 0 Then
                            myFileId = (objMain.gvActiveView.GetRowCellValue(arrFileSelected(i), objMain.gvActiveView.Columns("LinkTo"))).ToString
                        Else
                            myFileId = (objMain.gvActiveView.GetRowCellValue(arrFileSelected(i), objMain.gvActiveView.Columns("ID"))).ToString
                        End If
                        ' Folder and owner ids for the rights check come only from grid rows with
                        ' an SEID cell; passed-in ids leave myfolderid as Nothing.
                        If objMain.gvActiveView.GetRowCellValue(arrFileSelected(i), objMain.gvActiveView.Columns("SEID")) IsNot Nothing Then
                            myfolderid = (objMain.gvActiveView.GetRowCellValue(arrFileSelected(i), objMain.gvActiveView.Columns("SEID"))).ToString
                            myOwnerid = (objMain.gvActiveView.GetRowCellValue(arrFileSelected(i), objMain.gvActiveView.Columns("OWNERID"))).ToString
                        Else
                            myfolderid = Nothing
                        End If
                    Else
                        ' The part before ">" is the file id; in version mode it is also kept as
                        ' verpath for building the versioned server path.
                        Dim arrlinkFile() As String = arrFileSelected(i).ToString.Split(">")
                        myFileId = arrlinkFile(0)
                        If blnversion = True Then
                            verpath = arrlinkFile(0)
                        End If

                    End If
                End If

                If Mid(myFileId, 1, 2) = "FL" Then
                    ' The first ten characters of the id are resolved. Element 0 of the ">"-split
                    ' result is used as the stored server path, and element 1 as the file name
                    ' under the local checkout and download folders.
                    strPath = GetPath(myFileId.Substring(0, 10), "N")
                    arrfilefolder = strPath.Split(">")
                    ' READ right alone is enough; PREVIEW right is accepted only when the file's
                    ' extension can be shown by the GDPicture-based viewer.
                    If FileFolderRight(myfolderid, myOwnerid, RIGHT.READ, myFileId, Nothing) _
                        OrElse (FileFolderRight(myfolderid, myOwnerid, RIGHT.PREVIEW, myFileId, Nothing) AndAlso CanOpenbyGDPictureViewer(Path.GetExtension(arrfilefolder(1).ToString).ToLower)) Then
                        ' Checking that file is exist or not
                        If IsFileFolderExist(myFileId.Substring(0)) Then

                            ' Checking is that file checkout or not
                            If IsCheckOut(myFileId) And IsCheckoutByMe(myFileId) Then

                                ' In ViewAddins mode a file checked out by the current user is
                                ' skipped entirely: nothing is downloaded or opened for it.
                                If ViewAddins <> "" Then
                                    Continue For
                                Else
                                    ' PDFs pass the stored path as strIDPath with blnReadOnly
                                    ' False, so the second overload can open them in the PDF
                                    ' editor keyed by that path. Other files are first recorded in
                                    ' the checkout XML.
                                    If arrfilefolder(1).ToLower.EndsWith(".pdf") Then
                                        ' Open file from Checkout folder ProgramData/SetupName/CheckOut/IPAddress/Username
                                        FileOpen(strCheckoutFilePath.ToString & arrfilefolder(1).ToString, blnOpenwith, False, arrfilefolder(0), False)
                                    Else
                                        AddCheckOutXML(myFileId.Substring(0), strCheckoutFilePath.ToString & arrfilefolder(1).ToString)
                                        ' Open file from Checkout folder ProgramData/SetupName/CheckOut/IPAddress/Username
                                        FileOpen(strCheckoutFilePath.ToString & arrfilefolder(1).ToString, blnOpenwith, False, "", False)
                                    End If
                                End If
                            Else
                                ' strSourcePath is the server-side path sent to the socket; for
                                ' ViewAddins it is the stored path plus the file name's extension.
                                If ViewAddins <> "" Then
                                    strSourcePath = arrfilefolder(0) & Path.GetExtension(arrfilefolder(1))

                                Else
                                    If arrfileids Is Nothing Then
                                        ' For link rows the extension comes from the row's Name.
                                        ' The last extension is dropped, then whatever follows the
                                        ' remaining last dot is kept. Example: "plan.pdf.lnk"
                                        ' becomes "plan.pdf" and then ".pdf". A name with only one
                                        ' dot, such as "plan.lnk", yields "".
                                        If (objMain.gvActiveView.GetRowCellValue(arrFileSelected(i), objMain.gvActiveView.Columns("LinkTo"))).ToString.Length > 0 Then

                                            Dim srcfilename As String = (objMain.gvActiveView.GetRowCellValue(arrFileSelected(i), objMain.gvActiveView.Columns("Name"))).ToString
                                            If InStr(srcfilename, ".") Then srcfilename = srcfilename.Substring(0, srcfilename.LastIndexOf("."))
                                            If InStr(srcfilename, ".") Then
                                                srcfilename = srcfilename.Substring(srcfilename.LastIndexOf("."))
                                            Else
                                                srcfilename = ""
                                            End If
                                            strSourcePath = arrfilefolder(0).ToString & srcfilename
                                        Else
                                            ' Ordinary rows use the Path cell plus the Name's text
                                            ' from its last dot; a Name without a dot leaves the
                                            ' Path cell unchanged.
                                            If InStr((objMain.gvActiveView.GetRowCellValue(arrFileSelected(i), objMain.gvActiveView.Columns("Name"))).ToString, ".") Then
                                                strSourcePath = (objMain.gvActiveView.GetRowCellValue(arrFileSelected(i), objMain.gvActiveView.Columns("Path"))).ToString & (objMain.gvActiveView.GetRowCellValue(arrFileSelected(i), objMain.gvActiveView.Columns("Name"))).ToString.Substring((objMain.gvActiveView.GetRowCellValue(arrFileSelected(i), objMain.gvActiveView.Columns("Name"))).ToString.LastIndexOf("."))
                                            Else
                                                strSourcePath = (objMain.gvActiveView.GetRowCellValue(arrFileSelected(i), objMain.gvActiveView.Columns("Path"))).ToString
                                            End If
                                        End If
                                    Else
                                        ' The suffix after ">" is appended to the stored path. In
                                        ' version mode the stored path's directory, a backslash,
                                        ' the trimmed id and the suffix are joined. Example:
                                        ' stored "D:\S\A" with entry "B>.v2" gives "D:\S\B.v2".
                                        Dim strlink() As String = arrFileSelected(i).ToString().Split(">")
                                        selectedversionrecd = strlink(1)

                                        If blnversion = False Then
                                            strSourcePath = arrfilefolder(0).ToString & selectedversionrecd
                                        Else
                                            Dim physicalfolderpath As String = Path.GetDirectoryName(arrfilefolder(0).ToString)
                                            strSourcePath = physicalfolderpath & "\" & verpath.Trim & selectedversionrecd
                                        End If

                                    End If

                                End If

                                ' A previous download copy is cleared first so the new download
                                ' can replace it. The ReadOnly attribute is removed first because
                                ' the second overload sets ReadOnly when it opens files.
                                If System.IO.File.Exists(strDownloadPath.ToString & "\" & arrfilefolder(1).ToString) Then
                                    System.IO.File.SetAttributes(strDownloadPath.ToString & "\" & arrfilefolder(1).ToString, System.IO.FileAttributes.Normal)
                                    ' Delete from download folder ProgramData/SetupName/Download/IPAddress/Username
                                    Try
                                        System.IO.File.Delete(strDownloadPath.ToString & "\" & arrfilefolder(1).ToString)
                                        Application.DoEvents()
                                    Catch ex As Exception
                                        ' When the old copy cannot be deleted, interactive use
                                        ' shows a message and still downloads. ViewAddins mode
                                        ' restores ReadOnly, appends "INUSE" to the ByRef argument
                                        ' so the caller can see it, and returns at once.
                                        If ViewAddins = "" Then
                                            XtraMessageBox.Show(Message("A138"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        Else
                                            System.IO.File.SetAttributes(strDownloadPath.ToString & "\" & arrfilefolder(1).ToString, System.IO.FileAttributes.ReadOnly)

                                            ViewAddins = ViewAddins & "INUSE"
                                            Return True
                                        End If

                                    End Try
                                End If

                                ' Downlaod from Unmount folder ProgramData/SetupName/Unmount/IPAddress/Username
                                mySocket.SendMessage(mySocket.clientsocket, "DOW5" & strSourcePath.ToString & ">") 'reading content of file
                                ' DownloadFile reads these two socket fields to locate the server
                                ' file and name the local copy, so both must be set before it is
                                ' called.
                                mySocket.strSourcePhysicalPath = strSourcePath.ToString()
                                mySocket.strFileNamePath = arrfilefolder(1).ToString()
                                ' download file Download in         ProgramData/SetupName/Download/IPAddress/Username
                                If mySocket.DownloadFile(False, False) = False Then
                                    Exit For
                                End If
                                ' ViewAddins mode only downloads; opening the file is left to the
                                ' caller.
                                If ViewAddins <> "" Then
                                Else
                                    ' The modal viewer is used only for extensions it can show,
                                    ' when Open With was not asked for, and when useDVPDFView is
                                    ' set. Its third argument is True when ids were passed in.
                                    If CanOpenbyGDPictureViewer(System.IO.Path.GetExtension(strDownloadPath.ToString & "\" & arrfilefolder(1).ToString).ToLower) And (blnOpenwith = False) And useDVPDFView Then
                                        Dim objpdfviewer As frmPDFViewer
                                        If arrfileids Is Nothing Then
                                            objpdfviewer = New frmPDFViewer(arrfilefolder(1).ToString, System.IO.Path.GetFileName(arrfilefolder(0)), False)
                                        Else
                                            objpdfviewer = New frmPDFViewer(arrfilefolder(1).ToString, System.IO.Path.GetFileName(arrfilefolder(0)), True)
                                        End If
                                        Dim myVal As Boolean
                                        Dim MovedFileID As String
                                        ' ShowDialog blocks until the viewer closes; its results
                                        ' are read afterwards. An exception runs OptimizeMemory
                                        ' and leaves myVal False, so no editor opens.
                                        Try
                                            objpdfviewer.ShowDialog()
                                            myVal = objpdfviewer.showEditor
                                            MovedFileID = objpdfviewer.MovedFileID
                                            objMain.DocNoteWindow.Notes = objpdfviewer.DocNotesWindow.Notes
                                        Catch ex As Exception
                                            OptimizeMemory()
                                        End Try
                                        objpdfviewer.Dispose()

                                        ' When the viewer asks for editing, the path is resolved
                                        ' again from MovedFileID. A PDF opens modally in the PDF
                                        ' editor from the checkout folder and the tab page is
                                        ' refilled; any other file type is opened writable from
                                        ' the checkout folder.
                                        If myVal = True Then

                                            arrfilefolder = GetPath(MovedFileID, "N").ToString.Split(">")
                                            If arrfilefolder(1).ToString.ToLower.EndsWith(".pdf") Then
                                                frmobjpdfeditor = New frmPdfEditor(arrfilefolder(0), strCheckoutFilePath & arrfilefolder(1), False, "")
                                                frmobjpdfeditor.ShowDialog()
                                                objMain.DocNoteWindow.Notes = frmobjpdfeditor.DocNotesWindow.Notes
                                                objMain.FillTabPage()
                                            Else
                                                ' Open file from Checkout folder ProgramData/SetupName/CheckOut/IPAddress/Username
                                                FileOpen(strCheckoutFilePath & arrfilefolder(1), False, False, "", False)
                                            End If
                                        End If

                                    Else
                                        ' Open file from Downoload folder ProgramData/SetupName/Download/IPAddress/Username
                                        FileOpen(strDownloadPath.ToString & "\" & arrfilefolder(1).ToString, blnOpenwith, True, "", True)
                                        ' Records the downloaded local path in HashOpenDocuments
                                        ' against the source path's file name without extension.
                                        MainModule.AddHashTableData(HashOpenDocuments, strDownloadPath.ToString & "\" & arrfilefolder(1).ToString, Path.GetFileNameWithoutExtension(strSourcePath))


                                    End If
                                End If
                                ''''''''''''''' to add event 
                                AddEvent(Path.GetFileNameWithoutExtension(strSourcePath), AuditEvent.Viewed, 2)
                            End If
                        Else
                            ' A missing file record shows a message and returns True, so no
                            ' further selections are processed.
                            XtraMessageBox.Show(Message("A156"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return True
                        End If
                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                Else
                    Dim objgrid As New clsGrid(Nothing)
                    ' An empty id moves the tree focus to the parent node and refills the tab
                    ' page.
                    If myFileId = "" Then
                        objMain.trvExplorer.FocusedNode = objMain.trvExplorer.FocusedNode.ParentNode
                        objMain.FillTabPage()
                    Else
                        ' Loading subfolder to explorere 
                        Dim myNode As DevExpress.XtraTreeList.Nodes.TreeListNode = objMain.trvExplorer.FocusedNode
                        ' The folder path is read from the focused row, not from
                        ' arrFileSelected(i), so with several rows selected each pass uses the
                        ' same focused row.
                        Dim StrPath1 As String = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path"))
                        FolderOpenByPath(myNode, StrPath1)
                        ' The folder's access date is stamped with server time in MM-dd-yyyy
                        ' H:mm:ss form, and single quotes in the id are doubled before being
                        ' placed in the SQL text.
                        objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FOLDERACCESSEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "' where FOLDERID ='" & Replace(myFileId, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)

                        AddEvent(myFileId.ToString, AuditEvent.Viewed, 2)
                    End If

                End If
            Next
            Return True
        Catch ex As Exception
            ' Any exception is logged with its full text, a message is shown, and False is
            ' returned.
            WriteLog(ex.ToString)
            XtraMessageBox.Show(Message("A64"), strDVTitleClient, MessageBoxButtons.OK)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Function use for open a file
    ''' </summary>
    ''' <param name="strPath">File name with complete path</param>
    ''' <param name="blnOpenwith">If user wnat to open with Specific View, set it to false, 
    ''' If user wnat to open with Associated Application, set it to true by default will be open with Associated Application</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FileOpen(ByVal strPath As String, Optional ByVal blnOpenwith As Boolean = False, Optional ByVal blnReadOnly As Boolean = True, Optional ByVal strIDPath As String = "", Optional ByVal useDVPDF As Boolean = False)
        ' The function has no declared return type, so it returns Object. The Finally block
        ' assigns True on every exit, including the missing-file, Exit Function and Return True
        ' paths, so the result does not show whether a file was opened.
        Try
            ' An empty path does nothing.
            If strPath <> "" Then
                ' A missing local file only shows a message; no launch is tried.
                If System.IO.File.Exists(strPath) = False Then
                    XtraMessageBox.Show(Message("A43"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Function
                End If
                If blnOpenwith = False Then
                    ' When blnReadOnly is set, the file-system ReadOnly attribute is applied
                    ' before launch, so the opened copy cannot be saved in place.
                    If blnReadOnly Then
                        System.IO.File.SetAttributes(strPath, System.IO.FileAttributes.ReadOnly)
                    End If
                    ' useDVPDF True always goes straight to the associated application and skips
                    ' the PDF editor check; the first overload passes True for download-folder
                    ' copies.
                    If useDVPDF = True Then
                        System.Diagnostics.Process.Start(strPath)
                        Exit Function
                    End If
                    ' The editor setting is read from XML again on every call, so a changed
                    ' setting takes effect on the next open.
                    useDVPDFeditor = getXml("useDVPDFeditor")
                    If strPath.ToLower.EndsWith(".pdf") And useDVPDFeditor Then
                        ' Writable PDFs open in a non-modal editor. hstfrmPdfEditor, keyed by the
                        ' file name of strIDPath, keeps one editor per document; a second open
                        ' activates the existing form. Read-only PDFs go to the associated
                        ' application.
                        If blnReadOnly = False Then
                            If (Not hstfrmPdfEditor.Contains(Path.GetFileName(strIDPath))) Then
                                frmobjpdfeditor = New frmPdfEditor(strIDPath, strPath, False, "")
                                hstfrmPdfEditor.Add(Path.GetFileName(strIDPath), frmobjpdfeditor)
                                frmobjpdfeditor.Show()
                            Else
                                hstfrmPdfEditor.Item(Path.GetFileName(strIDPath)).activate()
                            End If
                        Else
                            System.Diagnostics.Process.Start(strPath)
                        End If
                    Else
                        System.Diagnostics.Process.Start(strPath)
                    End If

                Else
                    If blnReadOnly = True Then
                        System.IO.File.SetAttributes(strPath, System.IO.FileAttributes.ReadOnly)
                    End If
                    ' The Open With path skips the PDF editor; shell32's OpenAs_RunDLL shows the
                    ' Windows Open With dialog for the file, and window style 1 opens it normal
                    ' with focus.
                    Shell("rundll32.exe shell32.dll,OpenAs_RunDLL " + strPath, 1)
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)

            ' Process.Start raises an exception with this exact message when no application is
            ' registered for the extension. Only that message text triggers the fallback to the
            ' Open With dialog; other errors are just logged.
            If ex.Message = "No application is associated with the specified file for this operation" Then

                If blnReadOnly Then
                    System.IO.File.SetAttributes(strPath, System.IO.FileAttributes.ReadOnly)
                End If
                Shell("rundll32.exe shell32.dll,OpenAs_RunDLL " + strPath, 1)
            End If
        Finally
            FileOpen = True
        End Try
    End Function

#End Region


    ' Rename the file or folder
    Public Function Rename() As Boolean
        ' Returns True only after an update runs. Every refusal, a missing record, an unknown
        ' prefix or any exception returns False.
        Try
            Dim myid As String ' Delete file or folder id
            Dim strVal As String ' Delete file or folder name

            ' The id and the new name come from the focused grid row when the grid was clicked,
            ' otherwise from the focused tree node.
            If blnClickOnGrid = True Then
                myid = (objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("ID"))).ToString
                strVal = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Name")
            Else
                strVal = objMain.trvExplorer.FocusedNode("Name")
                myid = objMain.trvExplorer.FocusedNode("Path")
                ' A tree node's Path holds the id as its last segment; for example "A\B\C" yields
                ' "C".
                If InStr(myid, "\") Then
                    myid = myid.ToString.Substring(myid.LastIndexOf("\") + 1)
                End If
            End If

            ' A record that no longer exists is refused without any update.
            If IsFileFolderExist(myid) Then
                ' Ids starting "FD" are folders and "FL" are files; any other prefix is refused.
                ' A folder's duplicate check is limited to rows whose FOLDERHEADER equals the
                ' parent node's Tag, so equal names are allowed at other levels.
                If (myid.ToString.Substring(0, 2)) = "FD" Then
                    ' Check if Folder not exist
                    If DuplicateValue("FOLDERSTRUCTURE", "FOLDERNAME", strVal.ToString, "FOLDERHEADER", objMain.trvExplorer.FocusedNode.ParentNode.Tag) = False Then

                        ' Rename the folder name
                        objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FOLDERNAME='" & Replace(strVal, "'", "''") & "' where FOLDERID = '" & Replace(myid, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)

                        ' The count includes the row being renamed, so keeping a folder's current
                        ' name counts as a duplicate and returns False.
                        Return True
                    Else
                        Return False
                    End If
                ElseIf (myid.ToString.Substring(0, 2)) = "FL" Then
                    ' Check if file not duplicate among the files of its folder: files stand only
                    ' in the grid, and the ten characters before the last backslash of the
                    ' row's Path are the folder's id.
                    Dim strFolder As String = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Path")
                    ' Example: a Path of "ROOT\ABCDEFGHIJ\" gives "ABCDEFGHIJ". A Path with fewer
                    ' than ten characters before its last backslash throws, which is caught and
                    ' returns False.
                    strFolder = strFolder.Substring(strFolder.LastIndexOf("\") - 10, 10)
                    If DuplicateValue("CONTAINER", "FILENAME", strVal.ToString, "FOLDERID", strFolder) = False Then


                        ' Rename the file name
                        objDB.cmdExecuteNonQuery("Update container set Filename='" & Replace(strVal, "'", "''") & "' where Fileid = '" & Replace(myid, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                        ' The file name is also updated in TaskDocuments so task lists show the
                        ' new name.
                        objDB.cmdExecuteNonQuery("Update TaskDocuments set Filename='" & Replace(strVal, "'", "''") & "' where Fileid = '" & Replace(myid, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True when at least one row matches. Quotes in the values are doubled, for example
    ''' "O'Neil" becomes 'O''Neil'; table and field names are placed in the SQL as given.
    ''' </summary>
    Public Function DuplicateValue(TABLENAME As String, FIELDNAME As String, FIELDVALUE As String, Optional ByVal CONDITIONALFIELD As String = Nothing, Optional CONDITIONALVALUE As String = Nothing) As Boolean
        Try
            ' Check is that conditional field is available.
            If CONDITIONALFIELD Is Nothing Or CONDITIONALVALUE Is Nothing Then
                If objDB.cmdExecuteScalar("SELECT COUNT(*) FROM " & TABLENAME & " WHERE " & FIELDNAME & " = '" & Replace(FIELDVALUE, "'", "''") & "'", False) = 0 Then
                    'Duplicate value is not existed, It works for dulpicate value at the same level only.
                    Return False
                Else
                    'Duplicate value is  existed
                    Return True
                End If
            Else
                ' Check value with conditional field if available.
                If objDB.cmdExecuteScalar("SELECT COUNT(*) FROM " & TABLENAME & " WHERE " & FIELDNAME & " = '" & Replace(FIELDVALUE, "'", "''") & "' AND " & CONDITIONALFIELD & " ='" & Replace(CONDITIONALVALUE, "'", "''") & "'", False) = 0 Then
                    'Duplicate value is not existed, It works for dulpicate value at the same level only.
                    Return False
                Else
                    'Duplicate value is existed
                    Return True
                End If
            End If

        Catch ex As Exception
            ' A failed query is logged and reported as no duplicate. The full exception text is
            ' shown in a message box only when show_error is set.
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try
    End Function

End Class

End Namespace
