' Moves documents between a server store and a local checkout folder. Checking out downloads a
' copy over the client socket, flags it in the container table and writes an audit event. Checking
' in can first turn the server copy into a version, then uploads the local copy, refreshes size,
' thumbnail, page count and OCR fields and clears the flag. Undoing a checkout clears the flag and
' sends the local copy to the Recycle Bin. IDs starting with FD are folders, and GetFolderFile
' handles them by walking the folder's files (and child folders when the subfolder flag is set)
' and calling Checkout, UndoCheckout or CheckIn on each file. The main calls read options from
' instance flags set by SetCheckoutParameter or SetCheckinParameter, so those must be called
' first; the global blnGlbCheckRights is set False whenever an item is refused for lack of rights.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports GalbeRio
Imports System.Collections
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base

Namespace ZenvaVan
    ''' <summary>
    ''' One instance carries option flags across a whole operation, including the recursive folder
    ''' walk, so flags set for one call stay in force for later calls until they are set again.
    ''' </summary>
    Public Class clsCheckInCheckout

        ''' <summary>
        ''' Server-side path of the file being handled. CheckIn stores it with the original
        ''' extension appended, for versioning. UndoCheckout stores GetPath's path as is and reads
        ''' the FD/FL prefix and the 10-character ID from its last segment.
        ''' </summary>
        Private strIDPath As String
        ''' <summary>
        ''' GetPath output split on "&gt;". Element 0 is the server path, and the 10 characters
        ''' after its last backslash are used as the file ID. Element 1 is the name that is appended
        ''' to the checkout folder to give the local copy's path. Each file processed overwrites it,
        ''' including files reached through recursion.
        ''' </summary>
        Private strFilePath() As String
        ''' <summary>
        ''' When True, Checkout opens the downloaded copy after the download; when False it only
        ''' records the checkout.
        ''' </summary>
        Private blnOpenFile As Boolean
        ''' <summary>
        ''' Chooses FileOpen with its second argument True, instead of the PDF editor or default
        ''' open.
        ''' </summary>
        Private blnOpenwith As Boolean
        ''' <summary>
        ''' When True, GetFolderFile also recurses into child folders. SetCheckoutParameter and
        ''' SetCheckinParameter both write it, so the later call wins.
        ''' </summary>
        Private blnSubFolder As Boolean
        Private blnNewVersion As Boolean
        ''' <summary>
        ''' When True and the checkout is not kept, CheckIn deletes the local copy after committing.
        ''' UndoCheckout forces it True, and the value stays on the instance for later calls.
        ''' </summary>
        Private blnDeleleFile As Boolean
        ''' <summary>
        ''' Set from the constructor; when True, CheckIn leaves the active grid's thumbnail cell
        ''' alone.
        ''' </summary>
        Private blnTaskCheckin As Boolean
        Private blnKeepCheckoutFile As Boolean 'Flag is used to check wether to keep check out  after checkin process or not
        ''' <summary>
        ''' Read only in GetFolderFile for intPara 2, to choose which rights gate a child folder.
        ''' CheckIn on a folder sets it True and UndoCheckout on a folder sets it False.
        ''' </summary>
        Private blnCheckinProcess As Boolean 'Flag is set to true when it is checkin process

        ''' <summary>
        ''' Reset to 0 before each thumbnail is built, passed to CreateThumbnailNew, and then
        ''' written to the PageCount column.
        ''' </summary>
        Public intPageCount As Integer
        ''' <summary>
        ''' Used by GetFolderFile rights checks for folder contents and child folders, instead of
        ''' the SEID on an individual row.
        ''' </summary>
        Private strSecurityID As String  'Added for Reader checkout dependency
        Private strOwnerId As String     'Added for Reader checkout dependency

        ''' <summary>
        ''' Arming flag: a False written through FileOpen_dependFl arms it, and a following True
        ''' consumes it.
        ''' </summary>
        Private blnSetFlagbyFileOpenProperty As Boolean 'Added for Reader checkout dependency
        ''' <summary>
        ''' Writing False always clears blnOpenFile. Writing True only takes effect when the
        ''' previous write through this property was False. Example: False then True restores
        ''' opening. True after SetCheckoutParameter(False, …) leaves blnOpenFile False, because
        ''' nothing armed it.
        ''' </summary>
        Public Property FileOpen_dependFl As Boolean 'Added for Reader checkout dependency
            Get
                Return blnOpenFile
            End Get
            Set(ByVal Value As Boolean)
                If Value = False Then
                    blnSetFlagbyFileOpenProperty = True
                    blnOpenFile = Value
                End If
                If Value = True Then
                    If blnSetFlagbyFileOpenProperty = True Then
                        blnSetFlagbyFileOpenProperty = False
                        blnOpenFile = Value
                    End If

                End If

            End Set
        End Property

        ''' <summary>
        ''' Stores checkout options that Checkout and the recursive folder checkout read later.
        ''' blnOpenWithOption defaults to False, which means the PDF editor or default open path is
        ''' used.
        ''' </summary>
        Public Sub SetCheckoutParameter(ByVal blnOpen As Boolean, ByVal blnSubFolderFile As Boolean, Optional ByVal blnOpenWithOption As Boolean = False)

            Try
                blnOpenFile = blnOpen
                blnSubFolder = blnSubFolderFile
                blnOpenwith = blnOpenWithOption
            Catch exp As Exception
                If show_error = True Then
                    MsgBox(exp.ToString)
                End If
            End Try

        End Sub

        ''' <summary>
        ''' Stores check-in options read later by CheckIn and by folder check-in. blnKeepcheckout
        ''' True leaves CHECKOUTFLG and the checkout XML entry in place and stops the local copy
        ''' from being deleted.
        ''' </summary>
        Public Sub SetCheckinParameter(ByVal blnNewVer As Boolean, ByVal blnDelFile As Boolean, ByVal blnKeepcheckout As Boolean, ByVal blnSubFolderFile As Boolean)

            Try
                blnNewVersion = blnNewVer
                blnDeleleFile = blnDelFile
                blnKeepCheckoutFile = blnKeepcheckout
                blnSubFolder = blnSubFolderFile
            Catch exp As Exception
                WriteLog(exp.ToString)
                If show_error = True Then
                    MsgBox(exp.ToString)
                End If
            End Try

        End Sub

        ''' <summary>
        ''' Returns True when the checkout may go ahead. The user is only asked when OCR is enabled
        ''' in the setting table and the file's OCR_FLAG equals 1. Declining returns False, and
        ''' Checkout then stops before downloading.
        ''' </summary>
        Public Function OCR_PDFCheckout(ByVal dtRow As DataRow, Optional ByVal blnShortCut As Boolean = False) As Boolean
            Dim blnOCRReqd As Boolean
            Dim oval As Integer

            Try
                ' CBool of the scalar: a 0 or False OCRENABLE skips the OCR_FLAG lookup entirely.
                blnOCRReqd = CBool(MainModule.objDB.cmdExecuteScalar("select OCRENABLE from setting", False))
                If blnOCRReqd = True Then
                    If blnShortCut = False Then
                        oval = MainModule.objDB.cmdExecuteScalar("Select OCR_FLAG from container where fileid='" & SqlText(dtRow("ID").ToString) & "'", False)
                    Else
                        ' For a shortcut the flag is read from the target file named in LinkTo,
                        ' because the shortcut row is not the stored document.
                        oval = MainModule.objDB.cmdExecuteScalar("Select OCR_FLAG from container where fileid='" & SqlText(dtRow("LinkTo").ToString) & "'", False)
                    End If

                    ' Any other OCR_FLAG value, including 0 or a missing row converted to 0, lets
                    ' the checkout go ahead without asking.
                    If oval = 1 Then
                        If XtraMessageBox.Show(Message("A199"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If

            Catch exp As Exception
                WriteLog(exp.ToString)
                If show_error = True Then MsgBox(exp.ToString)
                ' A failed lookup is logged and treated as permission to continue, so an OCR query
                ' error never blocks a checkout.
                Return True
            End Try
        End Function


#Region "Checkout"
        ''' <summary>
        ''' Returns False when the checkout path cannot be resolved, the OCR prompt is declined, the
        ''' download fails, the PDF editor cancels, or an exception occurs. A file that is already
        ''' checked out, a refused right, or a disconnected socket all still return True. Callers
        ''' tell a refused right apart through blnGlbCheckRights.
        ''' </summary>
        Public Function Checkout(ByVal dtRow As DataRow) As Boolean
            Dim blnShortcut As Boolean = False
            Dim checkout_path As String
            Dim strLnkTo As String = ""
            Dim sourcepath As String
            ' Reset at the start so that a denial seen afterwards belongs to this call.
            ' GetFolderFile saves and restores it around each nested Checkout.
            blnGlbCheckRights = True

            Dim strfilename_withoutextn As String
            Try

                strCheckoutFilePath = getXml("CheckoutPath")
                ' SetChekoutPath turns the configured path into the one actually used. An empty
                ' result ends the checkout before anything is touched.
                checkout_path = SetChekoutPath(strCheckoutFilePath)
                If checkout_path = "" Then Return False
                strCheckoutFilePath = checkout_path

                ' The first two characters of the ID select folder (FD) or file (FL). Any other
                ' prefix does nothing and returns True. An ID shorter than 2 characters throws and
                ' returns False.
                If dtRow("ID").ToString.Substring(0, 2) = "FD" Then
                    GetFolderFile(dtRow("ID").ToString, dtRow("Name").ToString, 0)
                    ' EditHashTable runs only after the whole folder walk has finished.
                    EditHashTable(dtRow("ID").ToString, True)
                ElseIf dtRow("ID").ToString.Substring(0, 2) = "FL" Then
                    Dim strID As String
                    ' A file that is already checked out is skipped without a message and the
                    ' method returns True.
                    If IsCheckOut(dtRow("ID").ToString) = False Then
                        If InStr(dtRow("Name").ToString, ".") <> 0 Then
                            If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                                ' A shortcut resolves its paths and rights from its LinkTo target,
                                ' and strLnkTo keeps the shortcut's own path for the PDF editor.
                                strFilePath = GetPath(dtRow("LinkTo").ToString, "N").ToString.Split(">")
                                strID = dtRow("LinkTo").ToString
                                blnShortcut = True
                                strLnkTo = dtRow("Path")
                                If OCR_PDFCheckout(dtRow, True) = False Then Return False
                            Else
                                ' The PDF test is a case-insensitive match on the end of the name,
                                ' so "Scan.PDF" triggers the OCR prompt.
                                If dtRow("Name").ToString.EndsWith("PDF", StringComparison.OrdinalIgnoreCase) Then
                                    If OCR_PDFCheckout(dtRow) = False Then Return False
                                End If
                                strFilePath = GetPath(dtRow("ID").ToString, "N").ToString.Split(">")
                                strID = dtRow("ID").ToString
                            End If
                        Else
                            strFilePath = GetPath(dtRow("ID").ToString, "N").ToString.Split(">")
                            strID = dtRow("ID").ToString
                        End If

                        Dim strSecID As String
                        Dim strRowOwnerID As String

                        ' A row without SEID or OWNERID columns, such as rows built by
                        ' GetFolderFile, throws here. The error is swallowed and both IDs stay
                        ' Nothing for FileFolderRight.
                        Try
                            If dtRow("SEID") IsNot Nothing Then
                                strSecID = CType(dtRow("SEID"), String)
                                strRowOwnerID = CType(dtRow("OWNERID"), String)
                            End If
                        Catch exp As Exception
                        End Try

                        ' Checking out needs either the undo-checkout right or the create-version
                        ' right on the resolved file ID (the target ID for shortcuts).
                        If FileFolderRight(strSecID, strRowOwnerID, RIGHT.UNDOCHECKOUT, strID, Nothing) OrElse FileFolderRight(strSecID, strRowOwnerID, RIGHT.CREATEVERSION, strID, Nothing) Then
                            ' With the socket disconnected, nothing is downloaded or flagged and
                            ' control still reaches Return True.
                            If mySocket.IsSocketConnected(mySocket.clientsocket) = True Then
                                ' The server source is strFilePath(0) plus the original extension.
                                ' "a.docx" gives path & ".docx". For "a.docx.lnk" the ".lnk" is
                                ' removed first, giving ".docx". A name with no dot uses the bare
                                ' path.
                                If InStr(dtRow("Name").ToString, ".") <> 0 Then
                                    If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                                        strfilename_withoutextn = dtRow("Name").ToString.Substring(0, dtRow("Name").ToString.LastIndexOf("."))
                                        If InStr(strfilename_withoutextn.Trim, ".") <> 0 Then
                                            strfilename_withoutextn = strfilename_withoutextn.Substring(strfilename_withoutextn.LastIndexOf("."))
                                        Else
                                            strfilename_withoutextn = ""
                                        End If
                                        sourcepath = strFilePath(0).ToString & strfilename_withoutextn
                                    Else
                                        sourcepath = strFilePath(0).ToString & dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf("."))
                                    End If
                                Else
                                    sourcepath = strFilePath(0).ToString
                                End If
                                ' An older local copy is removed before downloading. If deleting
                                ' it fails, CheckOpen is called on the file, and the download is
                                ' attempted anyway.
                                If File.Exists(strCheckoutFilePath.ToString & strFilePath(1).ToString) Then
                                    Try
                                        File.Delete(strCheckoutFilePath.ToString & strFilePath(1).ToString)
                                    Catch exp As Exception
                                        CheckOpen(strCheckoutFilePath.ToString & strFilePath(1).ToString)
                                    End Try
                                End If
                                ' The DOW5 request carries the server path followed by ">". The
                                ' socket's path properties are set after sending and before
                                ' DownloadFile, which works from them.
                                mySocket.SendMessage(mySocket.clientsocket, "DOW5" & sourcepath.ToString & ">")
                                mySocket.strSourcePhysicalPath = sourcepath.ToString
                                mySocket.strFileNamePath = strFilePath(1).ToString
                                If mySocket.DownloadFile(True, False) = False Then Return False
                                If blnOpenFile = True Then
                                    If blnOpenwith = False Then
                                        useDVPDFeditor = getXml("useDVPDFeditor")
                                        ' useDVPDFeditor is read from configuration on every open,
                                        ' so changing it takes effect on the next checkout.
                                        If useDVPDFeditor And strFilePath(1).ToString.ToLower.EndsWith(".pdf") Then
                                            ' One editor window per stored file, keyed by the file
                                            ' name of the server path. A second checkout of the
                                            ' same file brings the existing window to the front
                                            ' instead of opening another.
                                            If Not hstfrmPdfEditor.Contains(Path.GetFileName(strFilePath(0))) Then
                                                frmobjpdfeditor = New frmPdfEditor(strFilePath(0), strCheckoutFilePath.ToString & strFilePath(1).ToString, blnShortcut, strLnkTo)
                                                hstfrmPdfEditor.Add(Path.GetFileName(strFilePath(0)), frmobjpdfeditor)
                                                frmobjpdfeditor.Show()
                                                ' A cancelled editor open returns False after the
                                                ' download but before the database flag, the
                                                ' checkout XML entry and the audit event are
                                                ' written.
                                                If frmobjpdfeditor.blnOpenCancelled = True Then
                                                    Return False
                                                End If
                                            Else
                                                hstfrmPdfEditor(Path.GetFileName(strFilePath(0))).activate()
                                            End If
                                        Else
                                            ' The checkout XML maps the 10-character file ID to
                                            ' the local path. CheckIn and UndoCheckout remove the
                                            ' entry by the same ID.
                                            AddCheckOutXML(strFilePath(0).ToString.Substring(strFilePath(0).ToString.LastIndexOf("\") + 1, 10), strCheckoutFilePath.ToString & strFilePath(1).ToString)
                                            clsFile.FileOpen(strCheckoutFilePath.ToString & strFilePath(1).ToString, False, False, "", False)
                                        End If
                                    Else
                                        AddCheckOutXML(strFilePath(0).ToString.Substring(strFilePath(0).ToString.LastIndexOf("\") + 1, 10), strCheckoutFilePath.ToString & strFilePath(1).ToString)
                                        clsFile.FileOpen(strCheckoutFilePath.ToString & strFilePath(1).ToString, True, False, "", False)
                                    End If
                                    ' The access date comes from the server clock in
                                    ' month-day-year order with an unpadded 24-hour hour. It is
                                    ' only updated when the file is opened.
                                    objDB.cmdExecuteNonQuery("Update container set FILEACCESSEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "' where FILEID ='" & SqlText(dtRow("ID")) & "'", Nothing, Nothing, Nothing, Nothing)
                                Else
                                    ' Without opening, the checkout is still recorded so that a
                                    ' later check-in finds the local copy.
                                    AddCheckOutXML(strFilePath(0).ToString.Substring(strFilePath(0).ToString.LastIndexOf("\") + 1, 10), strCheckoutFilePath.ToString & strFilePath(1).ToString)
                                End If
                                If InStr(dtRow("Name").ToString, ".") <> 0 Then
                                    If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                                        ' For a shortcut, the shortcut row, every row sharing its
                                        ' LinkTo, and the target itself are all flagged as checked
                                        ' out by the current user.
                                        objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG=1, " & " CHECKOUTBY ='" & SqlText(strUserId.Trim) & "' where Fileid ='" & SqlText(dtRow("ID")) & "' or " & " LinkTo = (Select LinkTo from container where Fileid='" & SqlText(dtRow("ID")) & "') or " & " FileId= (Select LinkTo from container where Fileid='" & SqlText(dtRow("ID")) & "')", Nothing, Nothing, Nothing, Nothing)
                                    Else
                                        ' For an ordinary file, the file and every shortcut whose
                                        ' LinkTo points at it are flagged.
                                        objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG=1, " & " CHECKOUTBY ='" & SqlText(strUserId.Trim) & "' where fileid ='" & SqlText(dtRow("ID")) & "' or LinkTo ='" & SqlText(dtRow("ID")) & "'", Nothing, Nothing, Nothing, Nothing)
                                    End If
                                Else
                                    objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG=1, " & " CHECKOUTBY ='" & SqlText(strUserId.Trim) & "' where fileid ='" & SqlText(dtRow("ID")) & "' or LinkTo ='" & SqlText(dtRow("ID")) & "'", Nothing, Nothing, Nothing, Nothing)
                                End If
                                ' The audit event uses the file ID from the server path, which for
                                ' a shortcut is the target's ID.
                                AddEvent(strFilePath(0).ToString.Substring(strFilePath(0).ToString.LastIndexOf("\") + 1, 10), AuditEvent.CheckedOut, 2)

                            End If
                        Else
                            ' Setting this False is the only sign of the refusal; no message is
                            ' shown and the method returns True.
                            blnGlbCheckRights = False
                        End If
                    End If
                End If

                Return True
            Catch exp As Exception
                WriteLog(exp.ToString)
                If show_error = True Then MsgBox(exp.ToString)
                Return False
            End Try
        End Function
#End Region

#Region "CheckOpen"
        ''' <summary>
        ''' Opening with LockRead fails while another process holds the file, so True means the file
        ''' was free. On failure the file is started through its shell association, the started
        ''' program's main window is asked to close, and the function falls through to return False.
        ''' </summary>
        Public Function CheckOpen(ByVal path As String) As Boolean
            Try

                Dim intFileNumtmp As Integer
                ' FreeFile supplies a file number not currently in use for the legacy FileOpen
                ' call.
                intFileNumtmp = FreeFile()
                ' Random mode with read access opens without reading anything. Its only purpose is
                ' the lock test.
                FileOpen(intFileNumtmp, path, OpenMode.Random, OpenAccess.Read, OpenShare.LockRead)
                FileClose(intFileNumtmp)
                Return True

            Catch exp As Exception
                WriteLog(exp.ToString)
                If File.Exists(path) Then
                    Dim objProc As System.Diagnostics.Process = System.Diagnostics.Process.Start(path)
                    If objProc IsNot Nothing Then objProc.CloseMainWindow()
                    Application.DoEvents()
                End If

            End Try

        End Function
#End Region

#Region "GetFolderFile"
        ''' <summary>
        ''' intPara selects the action: 0 checks out files not yet checked out, 1 undoes checkouts
        ''' the instance's security ID allows, and 2 checks in checked-out files. Files are
        ''' processed first, then the folder's own flag, then child folders when blnSubFolder is
        ''' set. strobjName grows by "\" and the child name on each level.
        ''' </summary>
        Private Sub GetFolderFile(ByVal strObjID As String, ByVal strobjName As String, ByVal intPara As Short)
            Dim blnRet As Boolean
            Dim dstContainer As DataSet
            Dim drFile As DataRow
            Dim dtbFiles As DataTable

            Try

                ' Only the Container table's schema is used. Rows are made with NewRow and passed
                ' on without being added to the table.
                dstContainer = SetCheckincheckoutDS()
                dtbFiles = New DataTable
                ' Files whose filedeleteflag is 'Y' are left out of every action.
                dtbFiles = objDB.cmdDataTable("select * from container WHERE FOLDERID ='" & SqlText(strObjID.ToString) & "' and filedeleteflag <> 'Y'")
                For i As Integer = 0 To dtbFiles.Rows.Count - 1
                    If intPara = 0 Then
                        If dtbFiles.Rows(i)("checkoutflg") = False Then
                            drFile = dstContainer.Tables("Container").NewRow
                            drFile("ID") = dtbFiles.Rows(i).Item("FILEID")
                            drFile("parenttag") = dtbFiles.Rows(i).Item("FolderID")
                            drFile("Name") = dtbFiles.Rows(i).Item("FileName")
                            drFile("filedesc") = dtbFiles.Rows(i).Item("FileDesc")
                            drFile("size") = dtbFiles.Rows(i).Item("FileSize")
                            drFile("LinkTo") = dtbFiles.Rows(i).Item("LinkTo")
                            ' Checkout resets blnGlbCheckRights to True, so the value is saved and
                            ' put back to keep an earlier denial in the folder walk.
                            Dim blnRightsBefore As Boolean = blnGlbCheckRights
                            Checkout(drFile)
                            If blnRightsBefore = False Then blnGlbCheckRights = False
                        End If
                    ElseIf intPara = 1 Then
                        If dtbFiles.Rows(i)("checkoutflg") = True Then
                            ' Undo for each file is gated by the security and owner IDs given to
                            ' the constructor, not by the file row.
                            If FileFolderRight(strSecurityID, strOwnerId, RIGHT.UNDOCHECKOUT, dtbFiles.Rows(i)("Fileid"), Nothing) Then
                                drFile = dstContainer.Tables("Container").NewRow
                                drFile("ID") = dtbFiles.Rows(i).Item("FileID")
                                drFile("parenttag") = dtbFiles.Rows(i).Item("FolderID")
                                drFile("Name") = dtbFiles.Rows(i).Item("FileName")
                                drFile("filedesc") = dtbFiles.Rows(i).Item("FileDesc")
                                ' A DBNull LinkTo is stored as an empty string so UndoCheckout and
                                ' CheckIn get text. The checkout branch above copies LinkTo as is.
                                If IsDBNull(dtbFiles.Rows(i).Item("LinkTo")) = False Then
                                    drFile("LinkTo") = dtbFiles.Rows(i).Item("LinkTo")
                                Else
                                    drFile("LinkTo") = ""
                                End If
                                drFile("size") = dtbFiles.Rows(i).Item("FileSize")
                                UndoCheckout(drFile)
                            End If
                        End If
                    ElseIf intPara = 2 Then
                        If dtbFiles.Rows(i)("checkoutflg") = True Then
                            drFile = dstContainer.Tables("Container").NewRow
                            drFile("ID") = dtbFiles.Rows(i).Item("FileID")
                            drFile("parenttag") = dtbFiles.Rows(i).Item("FolderID")
                            drFile("Name") = dtbFiles.Rows(i).Item("FileName")
                            drFile("filedesc") = dtbFiles.Rows(i).Item("FileDesc")
                            If IsDBNull(dtbFiles.Rows(i).Item("LinkTo")) = False Then
                                drFile("LinkTo") = dtbFiles.Rows(i).Item("LinkTo")
                            Else
                                drFile("LinkTo") = ""
                            End If
                            drFile("size") = dtbFiles.Rows(i).Item("FileSize")
                            CheckIn(drFile)
                        End If
                    End If
                Next
                dtbFiles.Clear()

                ' The folder itself is flagged only after its files, and only if it is not already
                ' checked out.
                If intPara = 0 Then
                    If IsCheckOut(strObjID.ToString.Trim) = False Then
                        objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set CHECKOUTFLG =1,CHECKOUTBY ='" & SqlText(strUserId.Trim) & "' Where FOLDERID ='" & SqlText(strObjID.ToString) & "'", Nothing, Nothing, Nothing, Nothing)
                        AddEvent(strObjID.ToString, AuditEvent.CheckedOut, 2)
                    End If
                ElseIf intPara = 1 Or intPara = 2 Then
                    ' Undo clears the folder flag whoever holds it, and writes no audit event.
                    If intPara = 1 Then
                        If IsCheckOut(strObjID.ToString.Trim) = True Then
                            objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set CHECKOUTFLG=0,CHECKOUTBY=NULL Where FOLDERID='" & SqlText(strObjID.ToString.Trim) & "'", Nothing, Nothing, Nothing, Nothing)
                        End If
                    Else
                        ' Check-in clears the folder flag only when the current user holds it, and
                        ' records a CheckedIn event.
                        If IsCheckOut(strObjID.ToString.Trim) = True And IsCheckoutByMe(strObjID.ToString.Trim) = True Then
                            objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set CHECKOUTFLG=0,CHECKOUTBY=NULL Where FOLDERID='" & SqlText(strObjID.ToString.Trim) & "'", Nothing, Nothing, Nothing, Nothing)
                            AddEvent(strObjID.ToString, AuditEvent.CheckedIn, 2)
                        End If
                    End If
                End If

                If blnSubFolder = True Then
                    ' Child folders are those whose FOLDERHEADER is this folder's ID.
                    dtbFiles = objDB.cmdDataTable("SELECT FOLDERID,FOLDERNAME from FOLDERSTRUCTURE where FOLDERHEADER ='" & SqlText(strObjID.ToString) & "'")
                    For intCnt As Integer = 0 To dtbFiles.Rows.Count - 1
                        Select Case intPara
                            Case 0
                                ' Checkout and undo need the overwrite-and-delete or
                                ' create-version right on the child folder. A child without these
                                ' is skipped with its whole subtree, and blnGlbCheckRights becomes
                                ' False.
                                If FileFolderRight(strSecurityID, strOwnerId, RIGHT.OVERWRITEANDDELETE, dtbFiles.Rows(intCnt)("FOLDERID").ToString, Nothing) OrElse FileFolderRight(strSecurityID, strOwnerId, RIGHT.CREATEVERSION, dtbFiles.Rows(intCnt)("FOLDERID").ToString, Nothing) Then
                                    blnRet = True
                                Else
                                    blnRet = False
                                    blnGlbCheckRights = False
                                End If
                            Case 1
                                If FileFolderRight(strSecurityID, strOwnerId, RIGHT.OVERWRITEANDDELETE, dtbFiles.Rows(intCnt)("FOLDERID").ToString, Nothing) OrElse FileFolderRight(strSecurityID, strOwnerId, RIGHT.CREATEVERSION, dtbFiles.Rows(intCnt)("FOLDERID").ToString, Nothing) Then
                                    blnRet = True
                                Else
                                    blnRet = False
                                    blnGlbCheckRights = False
                                End If
                            Case 2
                                ' During check-in the child folder's rights decide. Otherwise the
                                ' parent folder is tested for being checked out by the current
                                ' user or for the undo-checkout right.
                                If blnCheckinProcess = True Then
                                    If FileFolderRight(strSecurityID, strOwnerId, RIGHT.OVERWRITEANDDELETE, dtbFiles.Rows(intCnt)("FOLDERID").ToString, Nothing) OrElse FileFolderRight(strSecurityID, strOwnerId, RIGHT.CREATEVERSION, dtbFiles.Rows(intCnt)("FOLDERID").ToString, Nothing) Then
                                        blnRet = True
                                    Else
                                        blnRet = False
                                        blnGlbCheckRights = False
                                    End If
                                Else
                                    If IsCheckoutByMe(strObjID.ToString) = True OrElse FileFolderRight(strSecurityID, strOwnerId, RIGHT.UNDOCHECKOUT, strObjID.ToString, Nothing) Then
                                        blnRet = True
                                    Else
                                        blnRet = False
                                        blnGlbCheckRights = False
                                    End If

                                End If
                        End Select
                        If blnRet = True Then
                            ' Example: the child "Drafts" of "Projects" is walked with name
                            ' "Projects\Drafts" and the same intPara.
                            GetFolderFile(dtbFiles.Rows(intCnt)("FOLDERID").ToString, strobjName & "\" & dtbFiles.Rows(intCnt)("FOLDERNAME").ToString, intPara)
                        End If
                    Next
                End If
            Catch exp As Exception
                WriteLog(exp.ToString)
                If show_error = True Then
                    MsgBox(exp.ToString)
                End If
            Finally
                ' dtbFiles refers to whichever table was assigned last, which is the child-folder
                ' list when subfolders were read.
                dtbFiles.Dispose()
            End Try

        End Sub
#End Region

        ''' <summary>
        ''' Returns False when the local copy is missing or open, versioning or upload fails, or an
        ''' exception occurs. A file that is not checked out by the current user, a refused right,
        ''' or a disconnected socket still return True. intRowIndex names the active grid row whose
        ''' thumbnail is replaced.
        ''' </summary>
        Public Function CheckIn(ByVal dtRow As DataRow, Optional ByVal blnScanCheckin As Boolean = False, Optional ByVal intRowIndex As Integer = -1) As Boolean
            Dim strSecID As String
            Dim strRowOwnerID As String
            Dim blnTran As Boolean
            Dim result As Boolean = True
            Dim rootfilename As String
            Dim filesize As Long
            Dim OCRVal As Integer

            Try
                ' Unlike Checkout, the configured path is used as read, without passing it through
                ' SetChekoutPath.
                strCheckoutFilePath = getXml("CheckoutPath")
                If dtRow("ID").ToString.Substring(0, 2) = "FD" Then
                    blnCheckinProcess = True
                    'Add this condition for Checkin F2 and F8 key
                    If blnClickOnGrid = True Then
                        Dim FDNAME() As String
                        ' GetPath's second element gives the folder's display name when the action
                        ' came from the grid. Otherwise the row's Name is used.
                        FDNAME = GetPath(dtRow("ID").ToString, "N").Split(">")
                        GetFolderFile(dtRow("ID").ToString, FDNAME(1), 2)
                    Else
                        GetFolderFile(dtRow("ID").ToString, dtRow("Name").ToString, 2)
                    End If
                    EditHashTable(dtRow("ID").ToString, True)
                ElseIf dtRow("ID").ToString.Substring(0, 2) = "FL" Then  ' condition for file
                    ' rootfilename is the extension including the dot: "plan.docx" gives ".docx".
                    ' A shortcut gives ".lnk" here, and the inner extension is derived again
                    ' further down.
                    If InStr(dtRow("Name"), ".") <> 0 Then
                        rootfilename = dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf("."))
                    Else
                        rootfilename = ""
                    End If

                    Dim strfileID As String
                    If InStr(dtRow("Name").ToString, ".") <> 0 Then
                        If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                            strFilePath = GetPath(dtRow("LinkTo").ToString, "N").ToString.Split(">")
                            strfileID = dtRow("LinkTo").ToString
                        Else
                            strFilePath = GetPath(dtRow("ID").ToString, "N").ToString.Split(">")
                            strfileID = dtRow("ID").ToString
                        End If
                    Else
                        strFilePath = GetPath(dtRow("ID").ToString, "N").ToString.Split(">")
                        strfileID = dtRow("ID").ToString
                    End If
                    ' Server path plus extension, passed to Addversion4 as the path of the copy
                    ' being versioned.
                    strIDPath = strFilePath(0).ToString & rootfilename

                    ' Without a local copy there is nothing to upload. The A164 message is shown
                    ' and nothing is changed.
                    If File.Exists(strCheckoutFilePath & strFilePath(1).ToString) = False Then
                        XtraMessageBox.Show(Message("A164"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If

                    ' Ownership is tested on the row's own ID. For a shortcut that is the shortcut
                    ' row, which Checkout also flagged.
                    If IsCheckOut(dtRow("ID")) = True And IsCheckoutByMe(dtRow("ID")) = True Then
                        Try
                            If dtRow("SEID") IsNot Nothing Then
                                strSecID = CType(dtRow("SEID"), String)
                                strRowOwnerID = CType(dtRow("OWNERID"), String)
                            End If
                        Catch exp As Exception
                        End Try
                        If FileFolderRight(strSecID, strRowOwnerID, RIGHT.OVERWRITEANDDELETE, strfileID.ToString, Nothing) OrElse FileFolderRight(strSecID, strRowOwnerID, RIGHT.CREATEVERSION, strfileID.ToString, Nothing) Then
                            ' An open local copy stops the check-in with message A104. Exit Try
                            ' skips to the end of the function, which then returns False. No
                            ' transaction is open yet at this point.
                            If clsFile.IsFileOpen(strCheckoutFilePath & strFilePath(1).ToString) = True Then
                                XtraMessageBox.Show(Message("A104"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Try
                            End If

                            ' The size is taken before uploading and is sent in the UPL5 request
                            ' and written to the filesize column.
                            filesize = FileLen(strCheckoutFilePath & strFilePath(1).ToString)

                            If blnCreateVersion = True Then
                                ' blnTran records whether this call opened the transaction. Only
                                ' then does it commit or roll back, so an outer caller's
                                ' transaction is left to that caller.
                                If objDB.blnTran = False Then
                                    objDB.BeginTran()
                                    blnTran = True
                                Else
                                    blnTran = False
                                End If

                                If File.Exists(strCheckoutFilePath & strFilePath(1)) = True Then

                                    ''version part
                                    Dim obj As New clsVer_Audit
                                    Dim verid As String
                                    ' Addversion4 creates the version record and returns the
                                    ' version ID that names the renamed server copy.
                                    verid = obj.Addversion4("0"c, strfileID.ToString, strIDPath, "")
                                    Dim justName As String
                                    If InStr(dtRow("Name").ToString, ".") <> 0 Then
                                        If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                                            justName = dtRow("Name").ToString
                                            justName = justName.Substring(0, justName.LastIndexOf("."))
                                            If InStr(justName, ".") <> 0 Then
                                                justName = justName.Substring(justName.LastIndexOf("."))
                                            Else
                                                justName = ""
                                            End If

                                            ' REN5 renames the current server copy to the version
                                            ' name: "S:\store\FL00000123.docx" becomes "S:\store\"
                                            ' & verid & ".docx". The last 10 characters of the
                                            ' path, the file ID, are replaced. A shortcut uses the
                                            ' extension found inside its name.
                                            mySocket.SendMessage(mySocket.clientsocket, "REN5" & strFilePath(0) & justName & ">" & strFilePath(0).Substring(0, strFilePath(0).Length - 10) & verid & justName & ">")    'RENAME VERSION 
                                        Else
                                            mySocket.SendMessage(mySocket.clientsocket, "REN5" & strFilePath(0) & rootfilename & ">" & strFilePath(0).Substring(0, strFilePath(0).Length - 10) & verid & rootfilename & ">")    'RENAME VERSION 
                                        End If
                                    Else
                                        mySocket.SendMessage(mySocket.clientsocket, "REN5" & strFilePath(0) & rootfilename & ">" & strFilePath(0).Substring(0, strFilePath(0).Length - 10) & verid & rootfilename & ">")    'RENAME VERSION 
                                    End If

                                    ' A failed rename reply rolls back the version record and
                                    ' aborts before anything is uploaded.
                                    If mySocket.RecevieMessage() = False Then
                                        If blnTran = True AndAlso objDB.blnTran = True Then objDB.RollbackTran()
                                        Return False
                                    End If
                                End If
                            Else
                                ' Without versioning, a transaction is still opened so that the
                                ' container update and the commit below are handled the same way.
                                If objDB.blnTran = False Then
                                    objDB.BeginTran()
                                    blnTran = True
                                Else
                                    blnTran = False
                                End If
                            End If

                            If mySocket.IsSocketConnected(mySocket.clientsocket) = True Then
                                If InStr(dtRow("Name").ToString, ".") <> 0 Then
                                    If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                                        ' strfileID is reused here to hold the shortcut's inner
                                        ' extension for the upload name. It no longer holds an ID
                                        ' after this point.
                                        strfileID = dtRow("Name").ToString
                                        strfileID = strfileID.Substring(0, strfileID.LastIndexOf("."))
                                        If InStr(strfileID, ".") <> 0 Then
                                            strfileID = strfileID.Substring(strfileID.LastIndexOf("."))
                                        Else
                                            strfileID = ""
                                        End If
                                        ' UPL5 fields, separated by ">": the stored name (target
                                        ' ID plus extension for a shortcut), the byte size, and
                                        ' the server directory taken from strFilePath(0).
                                        mySocket.SendMessage(mySocket.clientsocket, "UPL5" & dtRow("LinkTo").ToString & strfileID & ">" & CStr(filesize) & ">" & IO.Path.GetDirectoryName(strFilePath(0).ToString) & ">")
                                    Else
                                        mySocket.SendMessage(mySocket.clientsocket, "UPL5" & dtRow("ID").ToString & rootfilename & ">" & CStr(filesize) & ">" & IO.Path.GetDirectoryName(strFilePath(0).ToString) & ">")
                                    End If
                                Else
                                    mySocket.SendMessage(mySocket.clientsocket, "UPL5" & dtRow("ID").ToString & rootfilename & ">" & CStr(filesize) & ">" & IO.Path.GetDirectoryName(strFilePath(0).ToString) & ">")
                                End If
                                mySocket.strSourcePhysicalPath = strCheckoutFilePath & strFilePath(1).ToString
                                ' Upload failure rolls back, which includes the version record
                                ' when one was added. The REN5 rename has already been sent to the
                                ' server.
                                If mySocket.uploadfile = False Then
                                    If blnTran = True AndAlso objDB.blnTran = True Then objDB.RollbackTran()
                                    Return False
                                End If

                                Dim imgbyte As Byte()
                                intPageCount = 0 'To clear the previous value

                                ' The thumbnail is built from the local copy using the WT and HT
                                ' dimensions. A Nothing result is stored as NULL and the grid
                                ' falls back to an icon.
                                imgbyte = CreateThumbnailNew(strCheckoutFilePath & strFilePath(1).ToString, WT, HT, intPageCount, 1)
                                ' Keeping the checkout keeps its XML entry so the local copy stays
                                ' linked to the file ID.
                                If blnKeepCheckoutFile = False Then
                                    RemoveCheckOutXML(strFilePath(0).ToString.Substring(strFilePath(0).ToString.LastIndexOf("\") + 1, 10))
                                End If
                                ' The CheckedIn audit event is written before the container update
                                ' below.
                                AddEvent(strFilePath(0).ToString.Substring(strFilePath(0).ToString.LastIndexOf("\") + 1, 10), AuditEvent.CheckedIn, 2)

                                ' Parallel lists describing the @blob_field parameter: each index
                                ' gives column name, value, SQL type and length for
                                ' cmdExecuteNonQuery.
                                Dim colList As New ArrayList
                                Dim valList As New ArrayList
                                Dim valListTypes As New ArrayList
                                Dim valListLengths As New ArrayList

                                ' all sql server ops will require this setup
                                ' the table schema is known ahead of time here
                                ' this code will run for any files that will be created
                                ' so we'll keep it generic
                                colList.Add("blob_field")
                                If imgbyte Is Nothing Then
                                    valList.Add(DBNull.Value)
                                    ' A missing thumbnail is sent as DBNull with length -1 rather
                                    ' than an empty array.
                                    valListLengths.Add(-1)
                                Else
                                    valList.Add(imgbyte)
                                    valListLengths.Add(imgbyte.Length)
                                End If
                                valListTypes.Add(SqlDbType.VarBinary)   ' giant image data type

                                'OCR
                                If iScan_OCR_apnd <> -1 Then
                                    ' A value left by scanning (not -1) takes priority. Otherwise
                                    ' PDFs get 8 and other files get 9, following the inline
                                    ' labels.
                                    OCRVal = iScan_OCR_apnd
                                Else
                                    If dtRow("Name").ToString.EndsWith("pdf", StringComparison.OrdinalIgnoreCase) Then
                                        OCRVal = 8 ' Searchable PDF
                                    Else
                                        OCRVal = 9 ' Open fine
                                    End If
                                End If
                                'End OCR

                                If blnCreateVersion = True Then
                                    ' With versioning and no kept checkout, the flag is cleared
                                    ' and the version note and owner are written. Quotes in the
                                    ' note are doubled so it fits inside the SQL literal.
                                    If blnKeepCheckoutFile = False Then
                                        If InStr(dtRow("Name").ToString, ".") <> 0 Then
                                            If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                                                ' Same shortcut widening as in Checkout: the
                                                ' shortcut, every row sharing its LinkTo, and the
                                                ' target all get the new size, dates, thumbnail and
                                                ' flags.
                                                objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG=0,CHECKOUTBY = Null, filesize='" & CStr(filesize) & "',fileaccesseddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "'," & " filemodifieddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "'," & " versionnote='" & Replace(strVersionNote.Trim, "'", "''") & "',versionowner='" & SqlText(strUserId) & "'," & " PageCount =" & CStr(intPageCount) & "," & " OCR_FLAG=" & CStr(OCRVal) & "," & " thumbnail= @blob_field where fileid ='" & SqlText(dtRow("ID")) & "' or " & " LinkTo = (Select LinkTo from container where Fileid='" & SqlText(dtRow("ID")) & "') or " & " Fileid = (Select LinkTo from container where Fileid='" & SqlText(dtRow("ID")) & "')", colList, valList, valListTypes, valListLengths)
                                            Else
                                                ' This branch stamps both dates with the database's
                                                ' GETDATE() rather than the formatted
                                                ' GetServerDateTime value used by the other
                                                ' branches.
                                                objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG=0,CHECKOUTBY = Null, filesize='" & CStr(filesize) & "',fileaccesseddate=GETDATE()," & " filemodifieddate=GETDATE()," & " OCR_FLAG = " & CStr(OCRVal) & "," & " versionnote='" & Replace(strVersionNote.Trim, "'", "''") & "',versionowner='" & SqlText(strUserId) & "',PageCount =" & CStr(intPageCount) & "," & " thumbnail= @blob_field where fileid ='" & SqlText(dtRow("ID")) & "' or linkto ='" & SqlText(dtRow("ID")) & "'", colList, valList, valListTypes, valListLengths)
                                            End If
                                        Else
                                            objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG=0,CHECKOUTBY = Null, filesize='" & CStr(filesize) & "',fileaccesseddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "'," & " filemodifieddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "'," & " OCR_FLAG = " & CStr(OCRVal) & "," & " versionnote='" & Replace(strVersionNote.Trim, "'", "''") & "',versionowner='" & SqlText(strUserId) & "',PageCount =" & CStr(intPageCount) & "," & " thumbnail= @blob_field where fileid ='" & SqlText(dtRow("ID")) & "' or linkto ='" & SqlText(dtRow("ID")) & "'", colList, valList, valListTypes, valListLengths)
                                        End If
                                    Else
                                        ' Keeping the checkout updates content columns only;
                                        ' CHECKOUTFLG and CHECKOUTBY are left as they are.
                                        If InStr(dtRow("Name").ToString, ".") <> 0 Then
                                            If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                                                objDB.cmdExecuteNonQuery("Update container set  OCR_FLAG = " & CStr(OCRVal) & "," & " filesize='" & CStr(filesize) & "',fileaccesseddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',filemodifieddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',versionnote='" & Replace(strVersionNote.Trim, "'", "''") & "',versionowner='" & SqlText(strUserId) & "',PageCount =" & CStr(intPageCount) & ",thumbnail= @blob_field where fileid ='" & SqlText(dtRow("ID")) & "' or LinkTo = (Select LinkTo from container where Fileid='" & SqlText(dtRow("ID")) & "') or Fileid = (Select LinkTo from container where Fileid='" & SqlText(dtRow("ID")) & "')", colList, valList, valListTypes, valListLengths)
                                            Else
                                                objDB.cmdExecuteNonQuery("Update container set  OCR_FLAG = " & CStr(OCRVal) & "," & " filesize='" & CStr(filesize) & "',fileaccesseddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',filemodifieddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',versionnote='" & Replace(strVersionNote.Trim, "'", "''") & "',versionowner='" & SqlText(strUserId) & "',PageCount =" & CStr(intPageCount) & ",thumbnail= @blob_field where fileid ='" & SqlText(dtRow("ID")) & "' or linkto ='" & SqlText(dtRow("ID")) & "'", colList, valList, valListTypes, valListLengths)
                                            End If
                                        Else
                                            objDB.cmdExecuteNonQuery("Update container set  OCR_FLAG = " & CStr(OCRVal) & "," & " filesize='" & CStr(filesize) & "',fileaccesseddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',filemodifieddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',versionnote='" & Replace(strVersionNote.Trim, "'", "''") & "',versionowner='" & SqlText(strUserId) & "',PageCount =" & CStr(intPageCount) & ",thumbnail= @blob_field where fileid ='" & SqlText(dtRow("ID")) & "' or linkto ='" & SqlText(dtRow("ID")) & "'", colList, valList, valListTypes, valListLengths)
                                        End If
                                    End If
                                Else
                                    ' Without versioning no version note is written, but
                                    ' versionowner is still set to the current user.
                                    If blnKeepCheckoutFile = False Then
                                        If InStr(dtRow("Name").ToString, ".") <> 0 Then
                                            If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                                                objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG=0, OCR_FLAG = " & CStr(OCRVal) & "," & "CHECKOUTBY = Null,filesize='" & CStr(filesize) & "',filemodifieddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',fileaccesseddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',versionowner='" & SqlText(strUserId) & "',PageCount =" & CStr(intPageCount) & ",thumbnail= @blob_field where fileid ='" & SqlText(dtRow("ID")) & "' or LinkTo = (Select LinkTo from container where Fileid='" & SqlText(dtRow("ID")) & "') or Fileid = (Select LinkTo from container where Fileid='" & SqlText(dtRow("ID")) & "')", colList, valList, valListTypes, valListLengths)
                                            Else
                                                objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG=0," & "OCR_FLAG = " & CStr(OCRVal) & "," & "CHECKOUTBY = Null,filesize='" & CStr(filesize) & "',filemodifieddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',fileaccesseddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',versionowner='" & SqlText(strUserId) & "',PageCount =" & CStr(intPageCount) & ",thumbnail= @blob_field where fileid ='" & SqlText(dtRow("ID")) & "' or linkto ='" & SqlText(dtRow("ID")) & "'", colList, valList, valListTypes, valListLengths)
                                            End If
                                        Else
                                            objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG=0," & "OCR_FLAG = " & CStr(OCRVal) & "," & "CHECKOUTBY = Null,filesize='" & CStr(filesize) & "',filemodifieddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',fileaccesseddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',versionowner='" & SqlText(strUserId) & "',PageCount =" & CStr(intPageCount) & ",thumbnail= @blob_field where fileid ='" & SqlText(dtRow("ID")) & "' or linkto ='" & SqlText(dtRow("ID")) & "'", colList, valList, valListTypes, valListLengths)
                                        End If
                                    Else
                                        If InStr(dtRow("Name").ToString, ".") <> 0 Then
                                            If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                                                objDB.cmdExecuteNonQuery("Update container set OCR_FLAG = " & CStr(OCRVal) & "," & "filesize='" & CStr(filesize) & "',filemodifieddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',fileaccesseddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',versionowner='" & SqlText(strUserId) & "',PageCount =" & CStr(intPageCount) & ",thumbnail= @blob_field where fileid ='" & SqlText(dtRow("ID")) & "' or LinkTo = (Select LinkTo from container where Fileid='" & SqlText(dtRow("ID")) & "') or Fileid = (Select LinkTo from container where Fileid='" & SqlText(dtRow("ID")) & "')", colList, valList, valListTypes, valListLengths)
                                            Else
                                                objDB.cmdExecuteNonQuery("Update container set OCR_FLAG = " & CStr(OCRVal) & "," & "filesize='" & CStr(filesize) & "',filemodifieddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',fileaccesseddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',versionowner='" & SqlText(strUserId) & "',PageCount =" & CStr(intPageCount) & ",thumbnail= @blob_field where fileid ='" & SqlText(dtRow("ID")) & "' or linkto ='" & SqlText(dtRow("ID")) & "'", colList, valList, valListTypes, valListLengths)
                                            End If
                                        Else
                                            objDB.cmdExecuteNonQuery("Update container set OCR_FLAG = " & CStr(OCRVal) & "," & "filesize='" & CStr(filesize) & "',filemodifieddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',fileaccesseddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',versionowner='" & SqlText(strUserId) & "',PageCount =" & CStr(intPageCount) & ",thumbnail= @blob_field where fileid ='" & SqlText(dtRow("ID")) & "' or linkto ='" & SqlText(dtRow("ID")) & "'", colList, valList, valListTypes, valListLengths)
                                        End If
                                    End If
                                End If

                                ' Task and personal tabs, and task check-ins, do not show this
                                ' grid's thumbnail column, so no cell is updated for them.
                                If ((objMain.tcmain.SelectedTabPage.Tag = "<Task In>")) Or objMain.tcmain.SelectedTabPage.Tag = "<Task Out>" Or objMain.tcmain.SelectedTabPage.Tag = "<Personal>" Or blnTaskCheckin = True Then

                                Else
                                    If imgbyte IsNot Nothing Then
                                        objMain.gvActiveView.SetRowCellValue(intRowIndex, "Thumbnail", imgbyte)
                                    Else
                                        ' Without a thumbnail the cell gets the large icon that
                                        ' matches the extension in rootfilename.
                                        objMain.gvActiveView.SetRowCellValue(intRowIndex, "Thumbnail", getLargeIcon(rootfilename))
                                    End If
                                End If

                                ' The commit comes before the local file is touched, so a failed
                                ' delete cannot undo the database change.
                                If blnTran = True AndAlso objDB.blnTran = True Then
                                    objDB.CommitTran()

                                    If File.Exists(strCheckoutFilePath & strFilePath(1)) = True Then
                                        ' Setting the attributes to Normal removes read-only or
                                        ' similar flags so the delete below can succeed. A failed
                                        ' delete is ignored.
                                        File.SetAttributes(strCheckoutFilePath & strFilePath(1), IO.FileAttributes.Normal)
                                        Application.DoEvents()
                                        If blnKeepCheckoutFile = False AndAlso blnDeleleFile = True Then
                                            Try
                                                File.Delete(strCheckoutFilePath & strFilePath(1))
                                            Catch ex As Exception
                                            End Try

                                        End If
                                    End If
                                End If

                                ' Runs for every check-in that reached the upload branch, even
                                ' when the transaction belonged to an outer caller.
                                UpdateModifyDate(dtRow("ID"))

                                colList = Nothing
                                valList = Nothing

                            Else
                                ' With the socket disconnected, message A11 is shown. An open
                                ' transaction, possibly following a version rename, is closed by
                                ' the commit below.
                                XtraMessageBox.Show(Message("A11"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            ' A refused right sets only the global flag; no message is shown and
                            ' the method returns True.
                            blnGlbCheckRights = False
                        End If

                        ' Commits a transaction this call opened that is still open, such as after
                        ' the A11 branch, and then applies the same local cleanup as above.
                        If blnTran = True AndAlso objDB.blnTran = True Then
                            objDB.CommitTran()
                            If File.Exists(strCheckoutFilePath & strFilePath(1)) = True Then
                                File.SetAttributes(strCheckoutFilePath & strFilePath(1), IO.FileAttributes.Normal)
                                Application.DoEvents()
                                If blnKeepCheckoutFile = False AndAlso blnDeleleFile = True Then
                                    Try
                                        File.Delete(strCheckoutFilePath & strFilePath(1))
                                    Catch ex As Exception
                                    End Try

                                End If
                            End If
                        End If

                    End If
                End If
                ' The grid is refreshed for every path that reaches here, including folders, files
                ' not checked out by the current user and refused rights.
                objMain.gvActiveView.RefreshData()
                CheckIn = True

                Return True
            Catch exp As Exception
                WriteLog(exp.ToString)
                ' Only a transaction opened by this call is rolled back. An outer caller's
                ' transaction is left open for that caller.
                If blnTran = True AndAlso objDB.blnTran = True Then objDB.RollbackTran()
                If show_error = True Then MsgBox(exp.ToString)
                Return False
            End Try
        End Function

#Region "UndoCheckout"

        ''' <summary>
        ''' Returns True after the warning for a refused right, and also on success. An open local
        ''' copy or an exception returns False. Nothing is sent to the server: only the flags, the
        ''' checkout XML entry and the local copy change.
        ''' </summary>
        Public Function UndoCheckout(ByVal dtRow As DataRow) As Boolean
            Dim strFolderName() As String

            Try
                ' Forces the delete-after-check-in flag on, and it stays True on this instance for
                ' later CheckIn calls.
                blnDeleleFile = True
                strFolderName = GetPath(dtRow("ID"), "N").Split(">")
                strIDPath = strFolderName(0).ToString
                ' The file-or-folder decision comes from the last segment of GetPath's path, not
                ' from the row ID as in Checkout and CheckIn.
                If strIDPath.Substring(strIDPath.LastIndexOf("\") + 1, 2) = "FD" Then
                    blnCheckinProcess = False
                    'Add this condition for undockout F6 key
                    If blnClickOnGrid = True Then
                        GetFolderFile(dtRow("ID").ToString, strFolderName(1), 1)
                    Else
                        GetFolderFile(dtRow("ID").ToString, dtRow("Name").ToString, 1)
                    End If
                    EditHashTable(dtRow("ID").ToString, True)
                ElseIf strIDPath.Substring(strIDPath.LastIndexOf("\") + 1, 2) = "FL" Then
                    ' GetPath is called again with the 10-character ID from the path, so element 1
                    ' gives the local name for that ID.
                    strFolderName = GetPath(strIDPath.Substring(strIDPath.LastIndexOf("\") + 1, 10), "N").Split(">")
                    Dim strSecID As String
                    Dim strRowOwnerID As String

                    Try
                        If dtRow("SEID") IsNot Nothing Then
                            strSecID = CType(dtRow("SEID"), String)
                            strRowOwnerID = CType(dtRow("OWNERID"), String)
                        End If
                    Catch exp As Exception
                    End Try

                    ' Either holding the checkout or having the undo-checkout right is enough; the
                    ' row's SEID and OWNERID feed the right check.
                    If IsCheckoutByMe(strIDPath.Substring(strIDPath.LastIndexOf("\") + 1, 10)) OrElse FileFolderRight(strSecID, strRowOwnerID, RIGHT.UNDOCHECKOUT, strIDPath.Substring(strIDPath.LastIndexOf("\") + 1, 10), Nothing) Then
                        ' An open local copy stops the undo with message A138. Exit Try then ends
                        ' the function, which returns False, and no flag is changed.
                        If clsFile.IsFileOpen(strCheckoutFilePath & strFolderName(1).ToString) = True Then
                            XtraMessageBox.Show(Message("A138"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Try
                        End If

                        If InStr(dtRow("Name").ToString, ".") <> 0 Then
                            If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                                ' For a shortcut, the shortcut row, every row sharing its LinkTo,
                                ' and the target are all released, matching what Checkout flagged.
                                objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG=0,CHECKOUTBY = NULL where fileid ='" & SqlText(strIDPath.Substring(strIDPath.LastIndexOf("\") + 1, 10)) & "' or " & " LinkTo = (Select LinkTo from container where Fileid='" & SqlText(dtRow("ID")) & "') or " & " FileId= (Select LinkTo from container where Fileid='" & SqlText(dtRow("ID")) & "')", Nothing, Nothing, Nothing, Nothing)
                            Else
                                objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG=0,CHECKOUTBY = NULL where fileid ='" & SqlText(strIDPath.Substring(strIDPath.LastIndexOf("\") + 1, 10)) & "' or " & " LinkTo ='" & SqlText(strIDPath.Substring(strIDPath.LastIndexOf("\") + 1, 10)) & "'", Nothing, Nothing, Nothing, Nothing)
                            End If
                        Else
                            objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG=0,CHECKOUTBY = NULL where fileid ='" & SqlText(strIDPath.Substring(strIDPath.LastIndexOf("\") + 1, 10)) & "' or " & " LinkTo ='" & SqlText(strIDPath.Substring(strIDPath.LastIndexOf("\") + 1, 10)) & "'", Nothing, Nothing, Nothing, Nothing)
                        End If
                        ' Removes the same ID-to-local-path entry that Checkout added.
                        RemoveCheckOutXML(strIDPath.Substring(strIDPath.LastIndexOf("\") + 1, 10))
                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' Returns True even though nothing changed, so callers cannot tell a
                        ' refusal from success by the result.
                        Return True
                    End If
                    ' This runs only when the permission check above passed. The local copy
                    ' goes to the Recycle Bin rather than being deleted, and any failure there is
                    ' ignored.
                    If IsFileFolderPhysicallyExist(strCheckoutFilePath & "\" & strFolderName(1)) = True Then
                        ' Attributes are reset to Normal first so that a read-only local copy can
                        ' still be moved.
                        File.SetAttributes(strCheckoutFilePath & "\" & strFolderName(1), IO.FileAttributes.Normal)
                        Application.DoEvents()
                        Try
                            SHFileOperation.MoveToRecycleBinSuppress(strCheckoutFilePath & "\" & strFolderName(1))
                        Catch ex As Exception
                        End Try
                    End If
                End If

                Return True
            Catch exp As Exception
                WriteLog(exp.ToString)
                If show_error = True Then
                    MsgBox(exp.ToString)
                End If
                Return False
            End Try

        End Function

#End Region

        ''' <summary>
        ''' Doubles every single quote so a value can sit inside a SQL string literal, for example
        ''' "it's" becomes "it''s". Nothing and DBNull both convert to an empty string.
        ''' </summary>
        Private Shared Function SqlText(ByVal value As Object) As String
            Return Convert.ToString(value).Replace("'", "''")
        End Function

#Region "New"

        ''' <summary>
        ''' blnTask suppresses grid thumbnail updates in CheckIn. strsecid and strOID are the
        ''' security and owner IDs used for every rights check on folder contents and child folders.
        ''' </summary>
        Public Sub New(Optional ByVal blnTask As Boolean = False, Optional ByVal strsecid As String = "", Optional ByVal strOID As String = "")
            Try
                blnTaskCheckin = blnTask
                strOwnerId = strOID
                strSecurityID = strsecid
            Catch exp As Exception
                WriteLog(exp.ToString)
                If show_error = True Then
                    MsgBox(exp.ToString)
                End If
            End Try
        End Sub

#End Region

    End Class
End Namespace
