Imports System.IO
Imports DevExpress.XtraEditors

Namespace DranoLia
''' <summary>
''' Checks document-store files and folders out to a local checkout folder and back in. Along the
''' way it keeps the container and FOLDERSTRUCTURE tables' checkout flags, sizes, dates, thumbnails
''' and audit events in step. Callers set options first through SetCheckoutParameter or
''' SetCheckinParameter; these fill private flags that Checkout, CheckIn, UndoCheckout and the
''' recursive GetFolderFile read later, and the constructor fixes whether the instance serves a task
''' check-in. A row whose ID starts with "FD" is expanded by GetFolderFile into one Checkout,
''' UndoCheckout or CheckIn call per matching file row, descending into child folders when
''' blnSubFolder is set. strFilePath is shared and overwritten by every call, file transfer goes
''' through mySocket, and failures are logged, optionally shown, and reported as False.
''' </summary>
Public Class clsCheckInCheckout
    ''' <summary>
    ''' Path text kept between steps: CheckIn sets it to strFilePath(1), and UndoCheckout sets it to
    ''' the first part of GetPath. UndoCheckout then reads the two characters and the 10-character
    ''' ID after its last backslash.
    ''' </summary>
    Dim strIDPath As String
    ''' <summary>
    ''' Result of splitting GetPath(..., "N") on "&gt;". Index 0 is the stored path under
    ''' strDocsPath, and the 10 characters after its last backslash serve as the ID in audit events.
    ''' Index 1 is the file name appended to strCheckoutFilePath. Every Checkout or CheckIn call,
    ''' including nested ones from GetFolderFile, overwrites it.
    ''' </summary>
    Dim strFilePath() As String
    ''' <summary>
    ''' Set by SetCheckoutParameter; when True, Checkout opens the downloaded copy and stamps
    ''' FILEACCESSEDDATE.
    ''' </summary>
    Dim blnOpenFile As Boolean
    ''' <summary>
    ''' When True, Checkout skips the PDF editor and calls clsFile.FileOpen with its second argument
    ''' True.
    ''' </summary>
    Dim blnOpenwith As Boolean
    ''' <summary>
    ''' When True, GetFolderFile recurses into child folders. Both parameter setters write it, so
    ''' the most recent call decides.
    ''' </summary>
    Dim blnSubFolder As Boolean
    Dim blnNewVersion As Boolean
    ''' <summary>
    ''' Together with blnKeepCheckoutFile, decides whether CheckIn deletes the local copy after
    ''' committing. UndoCheckout forces it to True, and it stays True for later calls on this
    ''' instance.
    ''' </summary>
    Dim blnDeleleFile As Boolean
    ''' <summary>
    ''' Fixed by the constructor; when True, CheckIn leaves the grid's Thumbnail and Picture cells
    ''' alone.
    ''' </summary>
    Dim blnTaskCheckin As Boolean
    ''' <summary>
    ''' When True, CheckIn uploads and records the new content but leaves CHECKOUTFLG and CHECKOUTBY
    ''' as they are, and keeps the local copy.
    ''' </summary>
    Dim blnKeepCheckoutFile As Boolean
    ''' <summary>
    ''' CheckIn sets it True for folders and UndoCheckout sets it False. GetFolderFile in mode 2
    ''' reads it to decide whether to descend into subfolders without an ownership check.
    ''' </summary>
    Dim blnCheckinProcess As Boolean
    ''' <summary>
    ''' Reset to 0 before each file check-in and passed to CreateThumbnail; its value afterwards is
    ''' written to the container's PageCount column.
    ''' </summary>
    Public intPageCount As Integer
    ''' <summary>
    ''' Stores the options Checkout reads later. Call it before Checkout, since the values persist
    ''' on the instance until changed and are not reset after use.
    ''' </summary>
    Public Sub SetCheckoutParameter(ByVal blnOpen As Boolean, ByVal blnSubFolderFile As Boolean, Optional ByVal blnOpenWithOption As Boolean = False)
        Try
            blnOpenFile = blnOpen
            blnSubFolder = blnSubFolderFile
            blnOpenwith = blnOpenWithOption
        Catch ex As Exception
            ' Errors are logged or shown in a message box only when the global Show_Error is set;
            ' the caller gets no exception.
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Stores the options CheckIn and GetFolderFile read. blnSubFolder is shared with
    ''' SetCheckoutParameter, so whichever setter ran last controls recursion.
    ''' </summary>
    Public Sub SetCheckinParameter(ByVal blnNewVer As Boolean, ByVal blnDelFile As Boolean, ByVal blnKeepcheckout As Boolean, ByVal blnSubFolderFile As Boolean)
        Try
            blnNewVersion = blnNewVer
            blnDeleleFile = blnDelFile
            blnKeepCheckoutFile = blnKeepcheckout
            blnSubFolder = blnSubFolderFile
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Decides whether a checkout may go ahead. It returns True when OCR is disabled in the setting
    ''' table, when the file's OCR_FLAG is not 1, when the user answers Yes, or on any error. It
    ''' returns False only when the user answers No. With blnShortCut the flag is read from the
    ''' row's LinkTo target instead of its own ID.
    ''' </summary>
    Public Function OCR_PDFCheckout(ByVal dtRow As DataRow, Optional ByVal blnShortCut As Boolean = False) As Boolean

        Try
            ' The OCRENABLE value is converted to Boolean; when it is False, no container lookup
            ' or prompt happens.
            Dim blnOcr As Boolean = objDB.cmdExecuteScalar("select OCRENABLE from setting", False)
            Dim intOcrFlg As Integer
            If blnOcr Then

                If Not (blnShortCut) Then
                    intOcrFlg = objDB.cmdExecuteScalar("Select OCR_FLAG from container where fileid='" & dtRow("ID").ToString & "'", False)
                Else
                    intOcrFlg = objDB.cmdExecuteScalar("Select OCR_FLAG from container where fileid='" & dtRow("LinkTo").ToString & "'", False)
                End If

                ' Only the value 1 leads to the question. A flag of 0, or any other number, lets
                ' checkout continue silently.
                If intOcrFlg = 1 Then

                    If XtraMessageBox.Show(Message("A199"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Return True
                    Else
                        ' Declining records blnCheckoutOCR and returns False, which makes Checkout
                        ' return False before any download.
                        blnCheckoutOCR = True
                        Return False
                    End If
                Else
                    Return True
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            ' A failed lookup returns True, so an error in the OCR check never blocks a checkout.
            Return True
        End Try
    End Function

    ''' <summary>
    ''' For an "FD" row, checks out every not-yet-checked-out file of the folder through
    ''' GetFolderFile mode 0. For an "FL" row not already checked out, it resolves paths, removes
    ''' any stale local copy, downloads, optionally opens the file, writes an audit event and marks
    ''' the container rows. It returns True also when nothing is done. It returns False on a
    ''' declined OCR prompt, a failed download, a cancelled PDF editor or an exception, including an
    ''' ID shorter than two characters.
    ''' </summary>
    Public Function Checkout(ByVal dtRow As DataRow) As Boolean
        Dim blnLnk As Boolean = False
        Dim strLinktoPath As String = ""
        Try
            ' The checkout folder is reloaded from settings on every call, so a changed setting
            ' applies immediately.
            strCheckoutFilePath = getXml("CheckoutPath")
            If dtRow("ID").ToString.Substring(0, 2) = "FD" Then
                GetFolderFile(dtRow("ID").ToString, dtRow("Name").ToString, 0)
                EditHashTable(dtRow("ID").ToString(), True)
            ElseIf dtRow("ID").ToString.Substring(0, 2) = "FL" Then
                ' An already checked-out file is skipped without a message, and the method still
                ' reaches Return True.
                If Not IsCheckOut(dtRow("ID").ToString) Then
                    Dim strFileName As String
                    Dim strPath As String
                    Dim strObjName As String
                    ' InStr returns a 1-based position, so any non-zero result counts as True. A
                    ' name without a dot is resolved through the row's own ID.
                    If InStr(dtRow("Name").ToString, ".") Then
                        ' A ".lnk" name marks a shortcut row: paths come from the LinkTo target,
                        ' so the target file is downloaded. blnLnk and the row's Path are kept for
                        ' the PDF editor, and the OCR check runs against the target.
                        If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                            strFilePath = GetPath(dtRow("LinkTo").ToString, "N").ToString.Split(">")
                            strFileName = dtRow("LinkTo").ToString
                            blnLnk = True
                            strLinktoPath = dtRow("Path")
                            If OCR_PDFCheckout(dtRow, True) = False Then
                                Return False
                            End If

                        Else

                            ' The OCR prompt applies only to non-shortcut names ending in "PDF" in
                            ' any letter case.
                            If dtRow("Name").ToString.EndsWith("PDF", StringComparison.OrdinalIgnoreCase) Then
                                If OCR_PDFCheckout(dtRow) = False Then
                                    Return False
                                End If
                            End If

                            strFilePath = GetPath(dtRow("ID").ToString, "N").ToString.Split(">")
                            strFileName = dtRow("ID").ToString
                        End If
                    Else
                        strFilePath = GetPath(dtRow("ID").ToString, "N").ToString.Split(">")
                        strFileName = dtRow("ID").ToString
                    End If
                    ' Builds strPath, the physical source path given to mySocket: strFilePath(0)
                    ' plus an extension. For "report.pdf" it appends ".pdf". For "scan.tif.lnk",
                    ' ".lnk" is cut to give "scan.tif", then ".tif" is appended. For "notes.lnk",
                    ' nothing is appended.
                    If InStr(dtRow("Name").ToString, ".") Then
                        If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                            strObjName = dtRow("Name").ToString.Substring(0, dtRow("Name").ToString.LastIndexOf("."))
                            If InStr(strObjName.Trim, ".") Then
                                strObjName = strObjName.Substring(strObjName.LastIndexOf("."))
                            Else
                                strObjName = ""
                            End If
                            strPath = strFilePath(0).ToString & strObjName
                        Else
                            strPath = strFilePath(0).ToString & dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf("."))
                        End If
                    Else
                        strPath = strFilePath(0).ToString
                    End If

                    ' Before downloading, any leftover local copy has its read-only attribute
                    ' cleared and is deleted. If deletion throws, CheckOpen is called instead, and
                    ' the download still proceeds.
                    If File.Exists(strCheckoutFilePath.ToString & strFilePath(1).ToString) Then
                        Try
                            File.SetAttributes(strCheckoutFilePath.ToString & strFilePath(1).ToString, FileAttributes.Normal)
                            File.Delete(strCheckoutFilePath.ToString & strFilePath(1).ToString)
                        Catch ex As Exception
                            CheckOpen(strCheckoutFilePath.ToString & strFilePath(1).ToString)
                        End Try
                    End If


                    ' The source path carries the extension chosen above, while the target name is
                    ' the bare strFilePath(1) relative to the checkout folder.
                    mySocket.strSourcePhysicalPath = strPath.ToString
                    mySocket.strFileNamePath = strFilePath(1).ToString


                    ' The first argument joins strDocsPath, strFilePath(0) and the extension of
                    ' strFilePath(1). A False result returns before any database change, so a
                    ' failed download leaves the file unmarked.
                    If mySocket.DownloadFile(strDocsPath & "\" & strFilePath(0).ToString & Path.GetExtension(strFilePath(1)), True, False, True) = False Then
                        Return False
                    Else
                        If blnOpenFile Then

                            ' Without the open-with option, PDFs go to the in-app editor when the
                            ' useDVPDFeditor setting is true, and every other file goes to
                            ' clsFile.FileOpen with False. With the option, every file goes to
                            ' FileOpen with True.
                            If blnOpenwith = False Then
                                useDVPDFeditor = getXml("useDVPDFeditor")
                                If useDVPDFeditor And strFilePath(1).ToString.ToLower.EndsWith(".pdf") Then
                                    ' hstfrmPdfEditor is keyed by the file name of strFilePath(0),
                                    ' so a file already open in an editor gets that window
                                    ' activated instead of a second one.
                                    If hstfrmPdfEditor.Contains(Path.GetFileName(strFilePath(0))) = False Then
                                        frmobjpdfeditor = New frmPdfEditor(strFilePath(0), strCheckoutFilePath.ToString & strFilePath(1).ToString, blnLnk, strLinktoPath)
                                        hstfrmPdfEditor.Add(Path.GetFileName(strFilePath(0)), frmobjpdfeditor)
                                        frmobjpdfeditor.Show()
                                        ' A cancelled editor returns False right after Show. This
                                        ' happens before the access date, the audit event and the
                                        ' checkout flags are written, although the file is already
                                        ' downloaded.
                                        If frmobjpdfeditor.blnOpenCancelled Then : Return False
                                        End If
                                    Else
                                        hstfrmPdfEditor(Path.GetFileName(strFilePath(0))).activate()
                                    End If
                                Else

                                    clsFile.FileOpen(strCheckoutFilePath.ToString & strFilePath(1).ToString, False, False, "")
                                End If
                            Else
                                clsFile.FileOpen(strCheckoutFilePath.ToString & strFilePath(1).ToString, True, False, "")
                            End If

                            ' The access date is stamped from GetServerDateTime as "MM-dd-yyyy
                            ' H:mm:ss", and only when the file was opened.
                            objDB.cmdExecuteNonQuery("Update container set FILEACCESSEDDATE ='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "' where FILEID ='" & dtRow("ID") & "'", Nothing, Nothing)
                        End If
                        ' The audit ID is the 10 characters after the last backslash of
                        ' strFilePath(0). A shorter final segment throws here, after the download,
                        ' and Checkout returns False.
                        Dim filename As String = strFilePath(0).ToString.Substring(strFilePath(0).ToString.LastIndexOf("\") + 1, 10)
                        AddEvent(filename, AuditEvent.Checkout, False)

                        ' For a shortcut, the flags are set on the shortcut, on every row sharing
                        ' its LinkTo, and on the target itself. Otherwise they are set on the file
                        ' and on every shortcut whose LinkTo is this ID. In both cases INDEXFLG is
                        ' reset to 'N'.
                        If InStr(dtRow("Name").ToString, ".") Then
                            If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                                objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG='1',INDEXFLG='N',  CHECKOUTBY ='" & strUserId.Trim & "' where Fileid ='" & dtRow("ID") & "' or " & " LinkTo = (Select LinkTo from container where Fileid='" & dtRow("ID") & "') or " & " FileId= (Select LinkTo from container where Fileid='" & dtRow("ID") & "')", Nothing, Nothing)
                            Else
                                objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG='1',INDEXFLG='N',  CHECKOUTBY ='" & strUserId.Trim & "' where fileid ='" & dtRow("ID") & "' or LinkTo ='" & dtRow("ID") & "'", Nothing, Nothing)

                            End If
                        Else
                            objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG='1',INDEXFLG='N',  CHECKOUTBY ='" & strUserId.Trim & "' where fileid ='" & dtRow("ID") & "' or LinkTo ='" & dtRow("ID") & "'", Nothing, Nothing)
                        End If
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Returns True when the file can be opened for reading with a read lock. On failure it logs
    ''' the error, and if the file exists, starts it with its associated program, asks its main
    ''' window to close, and pumps window messages. That path has no Return, so the function yields
    ''' the Boolean default False.
    ''' </summary>
    Public Function CheckOpen(ByVal path As String) As Boolean
        Try
            Dim FileNumber As Integer = FreeFile()
            FileSystem.FileOpen(FileNumber, path, OpenMode.Random, OpenAccess.Read, OpenShare.LockRead)
            FileClose(FileNumber)
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If System.IO.File.Exists(path) Then
                Dim objProc As System.Diagnostics.Process = System.Diagnostics.Process.Start(path)
                If objProc IsNot Nothing Then objProc.CloseMainWindow()
                System.Windows.Forms.Application.DoEvents()
            End If
        End Try
    End Function

    ''' <summary>
    ''' One worker for three folder operations, chosen by intPara: 0 checks out files with
    ''' checkoutflg 0, 1 undoes checkout and 2 checks in files with checkoutflg 1. It then sets or
    ''' clears the folder's own FOLDERSTRUCTURE flag and, when blnSubFolder is set, recurses into
    ''' child folders. strobjName grows by "\" and the child FOLDERNAME at each level.
    ''' </summary>
    Private Sub GetFolderFile(ByVal strObjID As String, ByVal strobjName As String, ByVal intPara As Short)
        Dim FbDtReader As FirebirdSql.Data.FirebirdClient.FbDataReader = Nothing
        Try
            Dim blnClick As Boolean
            ' Rows are built from the Container table of a fresh data set only to carry values.
            ' They are never added to the table before being passed on.
            Dim dsChecCheckout As DataSet = SetCheckincheckoutDS()
            Dim dtrowNewRow As DataRow
            ' Files with filedeleteflag 'Y' are excluded from every mode.
            FbDtReader = objDB.cmdExecuteReader("select * from container WHERE FOLDERID ='" & strObjID.ToString & "' and filedeleteflag <> 'Y'")
            While FbDtReader.Read

                If intPara = 0 Then

                    If FbDtReader("checkoutflg") = 0 Then
                        dtrowNewRow = dsChecCheckout.Tables("Container").NewRow
                        dtrowNewRow("ID") = FbDtReader("FILEID")
                        dtrowNewRow("parenttag") = FbDtReader("FolderID")
                        dtrowNewRow("Name") = FbDtReader("FileName")
                        dtrowNewRow("filedesc") = FbDtReader("FileDesc")
                        dtrowNewRow("size") = FbDtReader("FileSize")
                        ' LinkTo is copied as read here, whereas modes 1 and 2 replace a database
                        ' null with an empty string.
                        dtrowNewRow("LinkTo") = FbDtReader("LinkTo")
                        Call Checkout(dtrowNewRow)
                    End If

                ElseIf intPara = 1 Then
                    If FbDtReader("checkoutflg") = 1 Then
                        dtrowNewRow = dsChecCheckout.Tables("Container").NewRow
                        dtrowNewRow("ID") = FbDtReader("FileID")
                        dtrowNewRow("parenttag") = FbDtReader("FolderID")
                        dtrowNewRow("Name") = FbDtReader("FileName")
                        dtrowNewRow("filedesc") = FbDtReader("FileDesc")
                        If Not IsDBNull(FbDtReader("LinkTo")) Then
                            dtrowNewRow("LinkTo") = FbDtReader("LinkTo")
                        Else
                            dtrowNewRow("LinkTo") = ""
                        End If

                        dtrowNewRow("size") = FbDtReader("FileSize")
                        ' Each file goes through the full UndoCheckout, including its open-file
                        ' check and local deletion. A refusal for one file does not stop the loop.
                        Call UndoCheckout(dtrowNewRow)
                    End If
                ElseIf intPara = 2 Then
                    If FbDtReader("checkoutflg") = 1 Then
                        dtrowNewRow = dsChecCheckout.Tables("Container").NewRow
                        dtrowNewRow("ID") = FbDtReader("FileID")
                        dtrowNewRow("parenttag") = FbDtReader("FolderID")
                        dtrowNewRow("Name") = FbDtReader("FileName")
                        dtrowNewRow("filedesc") = FbDtReader("FileDesc")
                        If Not IsDBNull(FbDtReader("LinkTo")) Then
                            dtrowNewRow("LinkTo") = FbDtReader("LinkTo")
                        Else
                            dtrowNewRow("LinkTo") = ""
                        End If
                        dtrowNewRow("size") = FbDtReader("FileSize")
                        ' CheckIn gets no scan flag and row index -1, so OCR_FLAG is written as 0
                        ' for every file checked in this way.
                        Call CheckIn(dtrowNewRow, False, -1)
                    End If
                End If
            End While
            ' The file reader is closed before the FOLDERSTRUCTURE update and before the variable
            ' is reused for the subfolder query.
            FbDtReader.Close()

            ' Mode 0 marks the folder as checked out by strUserId only if it is not already
            ' checked out. Mode 1 clears the flag whoever holds it. Mode 2 clears it only when the
            ' current user holds it.
            If intPara = 0 Then
                If IsCheckOut(strObjID.ToString.Trim) = False Then
                    objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set CHECKOUTFLG =1,CHECKOUTBY ='" & strUserId.Trim + "',INDEXFLG='N' Where FOLDERID ='" + strObjID.ToString + "'", Nothing, Nothing)
                End If
            ElseIf intPara = 1 Or intPara = 2 Then

                If intPara = 1 Then
                    If IsCheckOut(strObjID.ToString.Trim) Then
                        objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set CHECKOUTFLG=0,CHECKOUTBY=NULL,INDEXFLG='N' Where FOLDERID='" & strObjID.ToString.Trim & "'", Nothing, Nothing)
                    End If
                Else
                    If IsCheckOut(strObjID.ToString.Trim) And IsCheckoutByMe(strObjID.ToString.Trim) Then
                        objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set CHECKOUTFLG=0,CHECKOUTBY=NULL,INDEXFLG='N' Where FOLDERID='" & strObjID.ToString.Trim & "'", Nothing, Nothing)
                    End If
                End If

            End If


            ' Modes 0 and 1 always descend. Mode 2 descends unconditionally while
            ' blnCheckinProcess is True; otherwise it descends only when the parent folder is
            ' checked out by the current user.
            If blnSubFolder Then
                FbDtReader = objDB.cmdExecuteReader("SELECT FOLDERID,FOLDERNAME from FOLDERSTRUCTURE where FOLDERHEADER ='" & strObjID.ToString & "'")
                While FbDtReader.Read
                    If intPara = 0 Then
                        blnClick = True
                    ElseIf intPara = 1 Then
                        blnClick = True
                    ElseIf intPara = 2 Then
                        If blnCheckinProcess Then
                            blnClick = True
                        Else
                            If IsCheckoutByMe(strObjID.ToString) Then
                                blnClick = True
                            Else
                                blnClick = False
                            End If
                        End If
                    End If
                    If blnClick Then
                        ' FbDtReader is local to each call, so the recursive call opens its own
                        ' reader while this loop keeps reading child folders.
                        Call GetFolderFile(FbDtReader("FOLDERID").ToString(), strobjName & "\" & FbDtReader("FOLDERNAME").ToString(), intPara)
                    End If
                End While
                FbDtReader.Close()
            End If
        Catch ex As Exception
            ' On error, the reader is closed if it is still open, so no open reader is left behind
            ' before logging.
            If FbDtReader IsNot Nothing AndAlso Not FbDtReader.IsClosed Then FbDtReader.Close()
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' For an "FD" row, runs GetFolderFile mode 2. For an "FL" row, it checks that the local copy
    ''' exists and is not open, captures its size, starts a transaction if none is active, and when
    ''' blnCreateVersion is set, records a version and copies the old server file to a versioned
    ''' name. It then uploads the local copy, builds a thumbnail, writes the audit event and the
    ''' container update, refreshes the grid, commits, and may delete the local copy.
    ''' </summary>
    Public Function CheckIn(ByVal dtRow As DataRow, Optional ByVal blnScanCheckin As Boolean = False, Optional ByVal intRowIndex As Integer = -1) As Boolean
        Dim blnBeginTrans As Boolean
        Dim strReturn As String
        Dim blnSuccess As Boolean = True
        Dim strBlobFieldName As ArrayList
        Dim arrBlobData As ArrayList
        Dim strLinkToName As String
        Try
            ' blnScanCheckin takes OCR_FLAG from the row's "OCR" column; otherwise 0 is written.
            ' intRowIndex selects the grid row whose thumbnail is updated.
            strCheckoutFilePath = getXml("CheckoutPath")

            ' blnCheckinProcess is set True first, so the folder walk descends into every
            ' subfolder. When blnClickOnGrid is set, the folder name comes from the second GetPath
            ' part instead of the row's Name.
            If dtRow("ID").ToString.Substring(0, 2) = "FD" Then
                blnCheckinProcess = True
                If blnClickOnGrid Then
                    Dim sArray() As String = GetPath(dtRow("ID").ToString, "N").Split(">")
                    GetFolderFile(dtRow("ID").ToString, sArray(1).ToString, 2)
                Else
                    GetFolderFile(dtRow("ID").ToString, dtRow("Name").ToString, 2)
                End If
                EditHashTable(dtRow("ID").ToString(), True)
            ElseIf dtRow("ID").ToString.Substring(0, 2) = "FL" Then
                Dim objFileName As String
                ' objFileName holds the name's last extension with its dot, so "a.docx" gives
                ' ".docx" and a name without a dot gives "".
                If InStr(dtRow("Name"), ".") Then
                    objFileName = dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf("."))
                Else
                    objFileName = ""

                End If
                Dim strFileName As String
                If InStr(dtRow("Name").ToString, ".") Then
                    If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                        strFilePath = GetPath(dtRow("LinkTo").ToString, "N").ToString.Split(">")
                        strFileName = dtRow("LinkTo").ToString
                    Else
                        strFilePath = GetPath(dtRow("ID").ToString, "N").ToString.Split(">")
                        strFileName = dtRow("ID").ToString
                    End If
                Else
                    strFilePath = GetPath(dtRow("ID").ToString, "N").ToString.Split(">")
                    strFileName = dtRow("ID").ToString
                End If
                strIDPath = strFilePath(1).ToString
                ' A missing local copy (message A164) or one still open (message A104) returns
                ' False before any transaction or upload starts.
                If File.Exists(strCheckoutFilePath & strFilePath(1).ToString) = False Then
                    XtraMessageBox.Show(Message("A164"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                Else
                    If clsFile.IsFileOpen(strCheckoutFilePath & strFilePath(1).ToString) Then
                        XtraMessageBox.Show(Message("A104"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                End If
                ' The local size is taken before the upload and written to filesize in every
                ' update variant below.
                Dim lnghHistoryFileSize As Long = FileLen(strCheckoutFilePath & strFilePath(1).ToString)
                ' A transaction is begun only if none is active. blnBeginTrans records that this
                ' call owns it, so only this call commits it or rolls it back.
                If blnCreateVersion = True Then
                    If Not objDB.blnTran Then
                        objDB.BeginTran()
                        blnBeginTrans = True
                    Else
                        blnBeginTrans = False
                    End If
                    If File.Exists(strCheckoutFilePath & strFilePath(1)) Then
                        Dim varDT As DateTime
                        Dim objVer As New clsVer_Audit
                        ' One version is added per matching container row. The value Addversion
                        ' returns becomes the name of the archived server copy. For names without
                        ' a dot, strFilePath(1) is passed as the sixth argument instead of the
                        ' seventh.
                        Dim FbDtReader As FirebirdSql.Data.FirebirdClient.FbDataReader = objDB.cmdExecuteReader("select filecreateddate,thumbnail,PageCount from container where fileid= '" & dtRow("ID").ToString & "'")
                        Try
                            While FbDtReader.Read
                                varDT = FbDtReader("filecreateddate")
                                If InStr(dtRow("Name").ToString, ".") Then
                                    If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                                        strReturn = objVer.Addversion(dtRow("LinkTo").ToString, strFilePath(0) & objFileName, dtRow("Size"), varDT, False, "", strFilePath(1))
                                        AddEvent(dtRow("LinkTo").ToString(), AuditEvent.Version, False)
                                    Else
                                        strReturn = objVer.Addversion(dtRow("ID").ToString, strFilePath(0) & objFileName, dtRow("Size"), varDT, False, "", strFilePath(1))
                                        AddEvent(dtRow("ID").ToString(), AuditEvent.Version, False)
                                    End If

                                Else
                                    strReturn = objVer.Addversion(dtRow("ID").ToString, strFilePath(0) & objFileName, dtRow("Size"), varDT, False, strFilePath(1), "")
                                    AddEvent(dtRow("ID").ToString(), AuditEvent.Version, False)
                                End If

                            End While
                            FbDtReader.Close()
                        Catch ex As Exception
                            FbDtReader.Close()
                            ' The reader is closed and the error rethrown, so the outer handler
                            ' logs it and rolls back an owned transaction.
                            Throw ex
                        End Try
                        ' The current server copy is uploaded to a versioned name: strFilePath(0)
                        ' loses its last 10 characters and gains strReturn plus the extension. For
                        ' example, "A\abcdefghij" with strReturn "V1" and a ".pdf" file gives
                        ' strDocsPath & "\A\V1.pdf".
                        If InStr(dtRow("Name").ToString, ".") > 0 AndAlso dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                            strLinkToName = dtRow("Name").ToString
                            strLinkToName = strLinkToName.Substring(0, strLinkToName.LastIndexOf("."))
                            If InStr(strLinkToName, ".") Then
                                strLinkToName = strLinkToName.Substring(strLinkToName.LastIndexOf("."))
                            Else
                                strLinkToName = ""
                            End If
                            Call mySocket.uploadfile(strDocsPath.Trim & "\" & strFilePath(0).ToString & Path.GetExtension(strFilePath(1).ToString), strDocsPath & "\" & strFilePath(0).Substring(0, strFilePath(0).Length - 10) & strReturn & strLinkToName)
                        Else
                            Call mySocket.uploadfile(strDocsPath.Trim & "\" & strFilePath(0).ToString & Path.GetExtension(strFilePath(1).ToString), strDocsPath & "\" & strFilePath(0).Substring(0, strFilePath(0).Length - 10) & strReturn & Path.GetExtension(strFilePath(1).ToString))
                        End If
                    End If
                Else
                    If Not objDB.blnTran Then
                        objDB.BeginTran()
                        blnBeginTrans = True
                    Else
                        blnBeginTrans = False
                    End If
                End If

                ' For a shortcut, the extension is taken from inside the ".lnk" name, so
                ' "plan.pdf.lnk" gives ".pdf" and "plan.lnk" gives "". The upload below then names
                ' the file after the LinkTo target.
                If InStr(dtRow("Name").ToString, ".") > 0 AndAlso dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                    strLinkToName = dtRow("Name").ToString
                    strLinkToName = strLinkToName.Substring(0, strLinkToName.LastIndexOf("."))
                    If InStr(strLinkToName, ".") Then
                        strLinkToName = strLinkToName.Substring(strLinkToName.LastIndexOf("."))
                    Else
                        strLinkToName = ""

                    End If
                    objFileName = strLinkToName

                End If

                mySocket.strSourcePhysicalPath = strCheckoutFilePath & strFilePath(1).ToString
                ' The target is strDocsPath, the folder part of strFilePath(0), then strFileName
                ' (the ID, or LinkTo for shortcuts) plus objFileName. A failed upload rolls back
                ' an owned transaction and returns False with the local copy kept.
                If mySocket.uploadfile(strCheckoutFilePath & strFilePath(1).ToString, strDocsPath & "\" & Path.GetDirectoryName(strFilePath(0).ToString) & "\" & strFileName & objFileName) = False Then
                    If blnBeginTrans AndAlso objDB.blnTran Then objDB.RollbackTran()
                    Return False
                End If
                intPageCount = 0
                ' The thumbnail is built from the local copy with the global WT and HT sizes. A
                ' Nothing result is handled when the grid is updated below.
                Dim arrBlob() As Byte = CreateThumbnail(strCheckoutFilePath & strFilePath(1).ToString, WT, HT, intPageCount, 1)
                ' The audit ID uses the same 10-character slice after the last backslash of
                ' strFilePath(0) as Checkout does.
                AddEvent(strFilePath(0).ToString.Substring(strFilePath(0).ToString.LastIndexOf("\") + 1, 10), AuditEvent.Checkin, False)

                ' The parameter name "blob_field" matches @blob_field in every update below, and
                ' the two lists are paired by index.
                strBlobFieldName = New ArrayList
                arrBlobData = New ArrayList
                strBlobFieldName.Add("blob_field")
                arrBlobData.Add(arrBlob)
                Dim intOCR As Integer
                If blnScanCheckin Then
                    intOCR = dtRow("OCR")
                Else
                    intOCR = 0
                End If
                ' Four update shapes follow. Versioning also rewrites filecreateddate and
                ' versionnote, with single quotes doubled so the note stays inside its SQL
                ' literal. Without blnKeepCheckoutFile, CHECKOUTFLG and CHECKOUTBY are cleared.
                ' Shortcut rows update the shortcut, its LinkTo siblings and the target; other
                ' rows update the file and its shortcuts.
                If blnCreateVersion Then

                    If blnKeepCheckoutFile = False Then
                        'update as checkin
                        If InStr(dtRow("Name").ToString, ".") Then
                            If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                                objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG='0',CHECKOUTBY = Null,INDEXFLG='N'" & "," & " filesize='" & lnghHistoryFileSize & "'," & "fileaccesseddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & " filemodifieddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "', " & " filecreateddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & " versionnote='" & Replace(strVersionNote.Trim, "'", "''") & "',versionowner='" & strUserId & "'," & " PageCount =" & intPageCount & "," & " OCR_FLAG=" & intOCR & "," & " thumbnail= @blob_field where fileid ='" & dtRow("ID") & "' or " & " LinkTo = (Select LinkTo from container where Fileid='" & dtRow("ID") & "') or " & " Fileid = (Select LinkTo from container where Fileid='" & dtRow("ID") & "')", strBlobFieldName, arrBlobData)
                            Else
                                objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG='0',CHECKOUTBY = Null, INDEXFLG='N'" & "," & "filesize='" & lnghHistoryFileSize & "'," & "fileaccesseddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & " filemodifieddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & " filecreateddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & " OCR_FLAG = " & intOCR & "," & " versionnote='" & Replace(strVersionNote.Trim, "'", "''") & "',versionowner='" & strUserId & "',PageCount =" & intPageCount & "," & " thumbnail= @blob_field where fileid ='" & dtRow("ID") & "' or linkto ='" & dtRow("ID") & "'", strBlobFieldName, arrBlobData)
                            End If
                        Else
                            objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG='0',CHECKOUTBY = Null, INDEXFLG='N'" & "," & "filesize='" & lnghHistoryFileSize & "'," & "fileaccesseddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & " filemodifieddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & " filecreateddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & " OCR_FLAG = " & intOCR & "," & " versionnote='" & Replace(strVersionNote.Trim, "'", "''") & "',versionowner='" & strUserId & "',PageCount =" & intPageCount & "," & " thumbnail= @blob_field where fileid ='" & dtRow("ID") & "' or linkto ='" & dtRow("ID") & "'", strBlobFieldName, arrBlobData)
                        End If

                    Else
                        If InStr(dtRow("Name").ToString, ".") Then
                            If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                                objDB.cmdExecuteNonQuery("Update container set INDEXFLG='N', OCR_FLAG = " & intOCR & "," & " filesize='" & lnghHistoryFileSize & "'," & "fileaccesseddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "',filemodifieddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "',filecreateddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "',versionnote='" & Replace(strVersionNote.Trim, "'", "''") & "',versionowner='" & strUserId & "',PageCount =" & intPageCount & ",thumbnail= @blob_field where fileid ='" & dtRow("ID") & "' or LinkTo = (Select LinkTo from container where Fileid='" & dtRow("ID") & "') or Fileid = (Select LinkTo from container where Fileid='" & dtRow("ID") & "')", strBlobFieldName, arrBlobData)

                            Else
                                objDB.cmdExecuteNonQuery("Update container set INDEXFLG='N', OCR_FLAG = " & intOCR & "," & " filesize='" & lnghHistoryFileSize & "'," & "fileaccesseddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "',filemodifieddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "',filecreateddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "',versionnote='" & Replace(strVersionNote.Trim, "'", "''") & "',versionowner='" & strUserId & "',PageCount =" & intPageCount & ",thumbnail= @blob_field where fileid ='" & dtRow("ID") & "' or linkto ='" & dtRow("ID") & "'", strBlobFieldName, arrBlobData)
                            End If
                        Else
                            objDB.cmdExecuteNonQuery("Update container set INDEXFLG='N', OCR_FLAG = " & intOCR & "," & " filesize='" & lnghHistoryFileSize & "'," & "fileaccesseddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "',filemodifieddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "',filecreateddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "',versionnote='" & Replace(strVersionNote.Trim, "'", "''") & "',versionowner='" & strUserId & "',PageCount =" & intPageCount & ",thumbnail= @blob_field where fileid ='" & dtRow("ID") & "' or linkto ='" & dtRow("ID") & "'", strBlobFieldName, arrBlobData)
                        End If
                    End If

                Else

                    ' Without versioning, versionnote and filecreateddate are left unchanged;
                    ' size, dates, owner, page count, OCR flag and thumbnail are still rewritten.
                    If blnKeepCheckoutFile = False Then
                        If InStr(dtRow("Name").ToString, ".") Then
                            If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                                objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG='0', OCR_FLAG = " & intOCR & "," & "CHECKOUTBY = Null,INDEXFLG='N',filesize='" & lnghHistoryFileSize & "'," & "filemodifieddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & "fileaccesseddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & "versionowner='" & strUserId & "',PageCount =" & intPageCount & ",thumbnail= @blob_field where fileid ='" & dtRow("ID") & "' or LinkTo = (Select LinkTo from container where Fileid='" & dtRow("ID") & "') or Fileid = (Select LinkTo from container where Fileid='" & dtRow("ID") & "')", strBlobFieldName, arrBlobData)
                            Else
                                objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG='0',OCR_FLAG = " & intOCR & "," & "CHECKOUTBY = Null,INDEXFLG='N',filesize='" & lnghHistoryFileSize & "'," & "filemodifieddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & "fileaccesseddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & "versionowner='" & strUserId & "',PageCount =" & intPageCount & ",thumbnail= @blob_field where fileid ='" & dtRow("ID") & "' or linkto ='" & dtRow("ID") & "'", strBlobFieldName, arrBlobData)
                            End If
                        Else
                            objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG='0',OCR_FLAG = " & intOCR & "," & "CHECKOUTBY = Null,INDEXFLG='N',filesize='" & lnghHistoryFileSize & "'," & "filemodifieddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & "fileaccesseddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & "versionowner='" & strUserId & "',PageCount =" & intPageCount & ",thumbnail= @blob_field where fileid ='" & dtRow("ID") & "' or linkto ='" & dtRow("ID") & "'", strBlobFieldName, arrBlobData)
                        End If
                    Else
                        If InStr(dtRow("Name").ToString, ".") Then
                            If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                                objDB.cmdExecuteNonQuery("Update container set INDEXFLG='N',OCR_FLAG = " & intOCR & "," & "filesize='" & lnghHistoryFileSize & "'," & "filemodifieddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & "fileaccesseddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & "versionowner='" & strUserId & "',PageCount =" & intPageCount & ",thumbnail= @blob_field where fileid ='" & dtRow("ID") & "' or LinkTo = (Select LinkTo from container where Fileid='" & dtRow("ID") & "') or Fileid = (Select LinkTo from container where Fileid='" & dtRow("ID") & "')", strBlobFieldName, arrBlobData)
                            Else
                                objDB.cmdExecuteNonQuery("Update container set INDEXFLG='N',OCR_FLAG = " & intOCR & "," & "filesize='" & lnghHistoryFileSize & "'," & "filemodifieddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & "fileaccesseddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & "versionowner='" & strUserId & "',PageCount =" & intPageCount & ",thumbnail= @blob_field where fileid ='" & dtRow("ID") & "' or linkto ='" & dtRow("ID") & "'", strBlobFieldName, arrBlobData)
                            End If
                        Else
                            objDB.cmdExecuteNonQuery("Update container set INDEXFLG='N',OCR_FLAG = " & intOCR & "," & "filesize='" & lnghHistoryFileSize & "'," & "filemodifieddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & "fileaccesseddate='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "'," & "versionowner='" & strUserId & "',PageCount =" & intPageCount & ",thumbnail= @blob_field where fileid ='" & dtRow("ID") & "' or linkto ='" & dtRow("ID") & "'", strBlobFieldName, arrBlobData)
                        End If
                    End If

                End If

                ' The grid is left untouched on the three listed tab tags and for task check-ins.
                ' Otherwise, the row at intRowIndex gets the thumbnail bytes and a Bitmap decoded
                ' from them, or DBNull in both cells when no thumbnail was made.
                If objMain.tcMain.SelectedTabPage.Tag = "<Task In>" Or objMain.tcMain.SelectedTabPage.Tag = "<Task Out>" Or objMain.tcMain.SelectedTabPage.Tag = "<Personal>" Or blnTaskCheckin Then

                ElseIf Not arrBlob Is Nothing Then
                    objMain.gvActiveView.SetRowCellValue(intRowIndex, "Thumbnail", arrBlob)
                    objMain.gvActiveView.SetRowCellValue(intRowIndex, "Picture", New Bitmap(New IO.MemoryStream(arrBlob)))
                Else
                    objMain.gvActiveView.SetRowCellValue(intRowIndex, "Thumbnail", DBNull.Value)
                    objMain.gvActiveView.SetRowCellValue(intRowIndex, "Picture", DBNull.Value)
                End If

                ' Commits only a transaction this call began that is still open. Then, unless the
                ' copy is kept or blnDeleleFile is False, the local copy is deleted, and a failed
                ' delete is ignored so the check-in still counts as done.
                If blnBeginTrans Then
                    If objDB.blnTran Then
                        objDB.CommitTran()
                        If File.Exists(strCheckoutFilePath & strFilePath(1)) Then
                            Application.DoEvents()
                            If Not blnKeepCheckoutFile AndAlso blnDeleleFile Then
                                Try
                                    File.SetAttributes(strCheckoutFilePath & strFilePath(1), System.IO.FileAttributes.Normal)
                                    File.Delete(strCheckoutFilePath & strFilePath(1))
                                Catch ex As Exception
                                End Try
                            End If
                        End If
                    End If
                End If
                ' Runs after this call's own commit, if there was one, so it executes outside that
                ' transaction.
                UpdateModifyDate(dtRow("ID"))

                strBlobFieldName = Nothing
                arrBlobData = Nothing

                ' Repeats the commit-and-delete step after UpdateModifyDate, with the same
                ' ownership and open-transaction guards. Here the read-only attribute is cleared
                ' outside the Try, so an error there reaches the outer handler.
                If blnBeginTrans Then
                    If objDB.blnTran Then
                        objDB.CommitTran()
                        If File.Exists(strCheckoutFilePath & strFilePath(1)) Then

                            File.SetAttributes(strCheckoutFilePath & strFilePath(1), System.IO.FileAttributes.Normal)
                            Application.DoEvents()
                            If Not blnKeepCheckoutFile AndAlso blnDeleleFile Then
                                Try
                                    File.Delete(strCheckoutFilePath & strFilePath(1))
                                Catch ex As Exception
                                End Try
                            End If
                        End If
                    End If
                End If
            End If
            ' The active grid view is refreshed for folder rows, file rows and rows with any other
            ' prefix alike.
            objMain.gvActiveView.RefreshData()

            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' Only a transaction begun by this call is rolled back; one begun by a caller is left
            ' for that caller.
            If blnBeginTrans Then
                If objDB.blnTran Then objDB.RollbackTran()
            End If

            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Sets OCR_FLAG to 1 when the name ends in "tif" or "tiff" and to 0 otherwise. For a shortcut,
    ''' the test applies to the name before its last dot, and the update goes to the LinkTo target.
    ''' For example, "page.tiff.lnk" is trimmed to "page.tiff", so the target gets 1. No return type
    ''' is declared, so it returns an Object that is never assigned.
    ''' </summary>
    Public Function OCR_PDFCheckIn(ByVal dtRow As DataRow)

        Try
            If dtRow("Name").ToString.EndsWith("lnk", StringComparison.OrdinalIgnoreCase) Then
                ' LastIndexOf is zero-based and Mid is 1-based, so the length passed to Mid equals
                ' the number of characters before the last dot.
                If (Mid(dtRow("Name").ToString, 1, dtRow("Name").ToString.LastIndexOf("."))).ToString.EndsWith("tif", StringComparison.OrdinalIgnoreCase) OrElse (Mid(dtRow("Name").ToString, 1, dtRow("Name").ToString.LastIndexOf("."))).ToString.EndsWith("tiff", StringComparison.OrdinalIgnoreCase) Then

                    objDB.cmdExecuteNonQuery("Update container set OCR_FLAG=1 where fileid='" & dtRow("LinkTo").ToString & "'", Nothing, Nothing)

                Else
                    objDB.cmdExecuteNonQuery("Update container set OCR_FLAG=0 where fileid='" & dtRow("LinkTo").ToString & "'", Nothing, Nothing)
                End If
            Else
                If dtRow("Name").ToString.EndsWith("tif", StringComparison.OrdinalIgnoreCase) OrElse dtRow("Name").ToString.EndsWith("tiff", StringComparison.OrdinalIgnoreCase) Then
                    objDB.cmdExecuteNonQuery("Update container set OCR_FLAG=1 where fileid='" & dtRow("ID").ToString & "'", Nothing, Nothing)

                Else
                    objDB.cmdExecuteNonQuery("Update container set OCR_FLAG=0 where fileid='" & dtRow("ID").ToString & "'", Nothing, Nothing)

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try


    End Function
    ''' <summary>
    ''' Clears a checkout without uploading anything. The item type comes from the two characters
    ''' after the last backslash of GetPath's first part, not from the row ID. Folders run
    ''' GetFolderFile mode 1 with blnCheckinProcess False. Files are refused with message A138 while
    ''' the local copy is open; otherwise their flags are cleared and the local copy is deleted.
    ''' </summary>
    Public Function UndoCheckout(ByVal dtRow As DataRow) As Boolean
        Try
            ' Forcing this flag means the local copy is always discarded here, and the True value
            ' remains for later CheckIn calls on this instance.
            blnDeleleFile = True
            Dim sArray() As String = GetPath(dtRow("ID"), "N").Split(">")
            strIDPath = sArray(0).ToString
            If strIDPath.Substring(strIDPath.LastIndexOf("\") + 1, 2) = "FD" Then
                blnCheckinProcess = False
                If blnClickOnGrid Then
                    GetFolderFile(dtRow("ID").ToString, sArray(1).ToString, 1)
                Else
                    GetFolderFile(dtRow("ID").ToString, dtRow("Name").ToString, 1)
                End If
                EditHashTable(dtRow("ID").ToString(), True)
            ElseIf strIDPath.Substring(strIDPath.LastIndexOf("\") + 1, 2) = "FL" Then
                ' The path is resolved again using the 10 characters after the last backslash as
                ' the ID. sArray(1) becomes the local file name that is checked and deleted below.
                sArray = GetPath(strIDPath.Substring(strIDPath.LastIndexOf("\") + 1, 10), "N").Split(">")
                ' strCheckoutFilePath is not reloaded here, so this check uses the value most
                ' recently loaded by Checkout, CheckIn or other code.
                If clsFile.IsFileOpen(strCheckoutFilePath & sArray(1).ToString) Then
                    XtraMessageBox.Show(Message("A138"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
                ' For a shortcut, flags are cleared on the derived ID, on every row sharing the
                ' shortcut's LinkTo, and on its target. Otherwise they are cleared on the derived
                ' ID and on shortcuts pointing at it.
                If InStr(dtRow("Name").ToString, ".") Then
                    If dtRow("Name").ToString.Substring(dtRow("Name").ToString.LastIndexOf(".")) = ".lnk" Then
                        objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG='0',CHECKOUTBY = NULL,INDEXFLG='N' where fileid ='" & strIDPath.Substring(strIDPath.LastIndexOf("\") + 1, 10) & "' or " & " LinkTo = (Select LinkTo from container where Fileid='" & dtRow("ID") & "') or " & " FileId= (Select LinkTo from container where Fileid='" & dtRow("ID") & "')", Nothing, Nothing)
                    Else
                        objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG='0',CHECKOUTBY = NULL,INDEXFLG='N' where fileid ='" & strIDPath.Substring(strIDPath.LastIndexOf("\") + 1, 10) & "' or  LinkTo ='" & strIDPath.Substring(strIDPath.LastIndexOf("\") + 1, 10) & "'", Nothing, Nothing)
                    End If
                Else
                    objDB.cmdExecuteNonQuery("Update container set CHECKOUTFLG='0',CHECKOUTBY = NULL,INDEXFLG='N' where fileid ='" & strIDPath.Substring(strIDPath.LastIndexOf("\") + 1, 10) & "' or  LinkTo ='" & strIDPath.Substring(strIDPath.LastIndexOf("\") + 1, 10) & "'", Nothing, Nothing)

                End If

                ' The local copy is removed after the database update, and a failed delete is
                ' ignored, so the undo still returns True.
                If IsFileFolderPhysicallyExist(strCheckoutFilePath & "\" & sArray(1)) Then
                    Try
                        File.SetAttributes(strCheckoutFilePath & "\" & sArray(1), System.IO.FileAttributes.Normal)
                        Application.DoEvents()
                        File.Delete(strCheckoutFilePath & "\" & sArray(1))
                    Catch ex As Exception
                    End Try

                End If
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' blnTask True marks this instance as a task check-in, which stops CheckIn from writing
    ''' thumbnails into the main grid.
    ''' </summary>
    Public Sub New(Optional ByVal blnTask As Boolean = False)
        Try
            blnTaskCheckin = blnTask
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


End Class
End Namespace
