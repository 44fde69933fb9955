' Runs part of the main form's work: task-toolbar state, scanning into and previewing the file on
' the focused grid row, jumping from a search result to its folder in the explorer tree, polling
' for new tasks behind a tray icon, and enabling local menu entries by tree node and row tags. The
' handlers share gvActiveView as the source of the focused row, and the arrParam/arrValue lists
' for stored-procedure calls. blnSearchThread is set True by FromSearchOpenInNewTab and checked by
' the task timer and the tray-icon double-click before they do anything. Most methods send
' failures to WriteLog and show them in a message box only when Show_Error is True.
Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Task and Messages "
    ''' <summary>
    ''' Turns on the five task toolbar buttons that DisableTaskMenu turns off.
    ''' </summary>
    Public Sub EnableTaskMenu()
        Try
            Me.picNewTask.Enabled = True
            Me.picEditTask.Enabled = True
            Me.picDeleteTask.Enabled = True
            Me.picTaskPriority.Enabled = True
            Me.picMarkDone.Enabled = True
        Catch ex As Exception
            ' The whole exception text goes to the log, and the user sees it only when Show_Error
            ' is True.
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Disables the same five buttons and also unbinds gdTasks, so no old task rows stay visible
    ''' while the menu is off.
    ''' </summary>
    Public Sub DisableTaskMenu()
        Try
            Me.picNewTask.Enabled = False
            Me.picEditTask.Enabled = False
            Me.picDeleteTask.Enabled = False
            Me.picTaskPriority.Enabled = False
            Me.picMarkDone.Enabled = False
            ''Reset.
            Me.gdTasks.DataSource = Nothing
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Acts only on rows whose ID starts with "FL". GetPath returns a "&gt;"-separated string whose
    ''' first part is "False" on failure. Otherwise part 0 goes to frmScanner and part 1 is the file
    ''' name. The file is checked out, checked for readability, then opened in the scanner dialog.
    ''' </summary>
    Private Sub popScanToFileGrid_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popScanToFileGrid.ItemClick
        Dim strRowID As String
        Dim strDVPath As String
        Dim strValues() As String
        Dim frmScan As frmScanner
        ' Tells the Catch block whether a checkout must be undone. It is cleared once the scanner
        ' dialog closes, so a later exception leaves the checkout alone.
        Dim blnCheckedOut As Boolean = False
        Dim strFormType As String

        Try
            ' For example, ID "FL123" gives "FL". Any other prefix does nothing, and an ID shorter
            ' than two characters throws into the Catch.
            strRowID = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")
            strFormType = strRowID.Substring(0, 2)

            If strFormType = "FL" Then
                strDVPath = GetPath(strRowID, "N")

                If strDVPath.Split(">")(0) = "False" Then Exit Sub

                ' For example, "X>report.PDF" gives strValues(1) "report.PDF", which is lowercased
                ' before the extension test, so it matches ".pdf".
                strValues = strDVPath.Split(">")

                If strValues(1).ToLower.EndsWith(".pdf") = True Or strValues(1).ToLower.EndsWith(".tif") = True Or strValues(1).ToLower.EndsWith(".tiff") = True Or strValues(1).ToLower.EndsWith(".dcx") = True Then
                    ' The checkout result is read from blnCheckoutScan, not from a return value.
                    ' When that flag is False, the handler ends without a message.
                    clsFile.CheckOut(True)
                    If blnCheckoutScan = True Then
                        blnCheckedOut = True

                        ' The checked-out copy is expected in the CheckoutPath setting's folder
                        ' under its own file name.
                        Dim strFullPath As String = getXml("CheckoutPath")
                        Dim intNumPages As Integer

                        strFullPath = strFullPath & "\" & strValues(1)


                        intNumPages = EZTwain.DIB_GetFilePageCount(strFullPath)

                        ' A page count of -1 is treated as an unreadable file. PDFs and other
                        ' formats get different messages, and the checkout is undone before
                        ' leaving.
                        If intNumPages = -1 Then

                            If strFullPath.ToLower.EndsWith(".pdf") Then
                                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A169"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A126"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If

                            clsFile.UndoCheckOut()
                            Exit Sub
                        End If


                        ' Only page 0 is loaded, as a test that the image decodes. The handle is
                        ' freed at once because the image itself is not used.
                        EZTwain.DIB_SelectPageToLoad(0)
                        Dim hLoadedImage As IntPtr = EZTwain.DIB_LoadFromFilename(strFullPath)

                        If hLoadedImage.Equals(IntPtr.Zero) Then
                            If strFullPath.ToLower.EndsWith(".pdf") Then
                                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A169"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A126"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If

                            clsFile.UndoCheckOut()
                            EZTwain.DIB_Free(hLoadedImage) 'frees DIB memory
                            Exit Sub
                        End If
                        EZTwain.DIB_Free(hLoadedImage) 'frees DIB memory

                        ' For PDFs the producer is read by loading the file into AxVSPDFEditmain,
                        ' which is then reset with New so the control does not keep the file.
                        If strFullPath.ToLower.EndsWith(".pdf") Then

                            Dim intFlag As Integer
                            Dim strProducer As String

                            intFlag = AxVSPDFEditmain.Load(strFullPath, "")
                            strProducer = AxVSPDFEditmain.getProducer()
                            AxVSPDFEditmain.[New]()

                            ' AndAlso binds tighter than OrElse, so this rejects an empty producer
                            ' or one containing neither EZTWAIN nor EZPDF. For example, "EZTwain
                            ' Pro" passes, while "Acrobat" gives 0 for both InStr calls and is
                            ' rejected.
                            If strProducer = "" OrElse InStr(strProducer.ToUpper, "EZTWAIN") = 0 AndAlso InStr(strProducer.ToUpper, "EZPDF") = 0 Then
                                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A169"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                clsFile.UndoCheckOut()
                                Exit Sub
                            End If
                        End If

                        ' The dialog is modal. After it closes the form is disposed and
                        ' FillTabPage reloads the current tab so changes show.
                        frmScan = New frmScanner(strValues(0), strValues(1), True)
                        frmScan.ShowDialog()
                        blnCheckedOut = False
                        frmScan.Dispose()
                        FillTabPage()
                    End If
                Else    ''Format which is not Supported
                    ' Extensions other than pdf, tif, tiff and dcx only get this message, and
                    ' nothing is checked out.
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A122"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' The PDF control is reset here too, in case the exception came between its Load and
            ' New calls.
            If blnCheckedOut = True Then clsFile.UndoCheckOut()
            AxVSPDFEditmain.[New]()
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds the preview path from strDocsPath, part 0 of GetPath and the extension of part 1. For
    ''' example, "D100&gt;scan.pdf" gives strDocsPath\D100.pdf.
    ''' </summary>
    Private Sub popPrev_File_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPrev_File.ItemClick
        Dim strRowID As String
        Dim strDVPath As String
        Dim strValues() As String
        Dim frmPrev As frmPreviewPdf

        Try

            strRowID = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")
            strDVPath = GetPath(strRowID, "N")

            If strDVPath.Split(">")(0) = "False" Then Exit Sub
            strValues = strDVPath.Split(">")
            frmPrev = New frmPreviewPdf(strDocsPath & "\" & strValues(0) & IO.Path.GetExtension(strValues(1)), 0, False)
            frmPrev.ShowDialog()
            frmPrev.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs only on the tab tagged "&lt;Search&gt;" and for a focused row whose Tag is "B". The
    ''' row's Path is looked up in the explorer tree. If that folder is not loaded yet, each
    ''' ancestor is loaded in turn before searching again.
    ''' </summary>
    Public Sub FromSearchOpenInNewTab()
        Dim DirNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim strRootPath As String
        Dim strValues() As String
        Dim n As Integer
        Dim ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode

        If tcMain.SelectedTabPage.Tag <> "<Search>" Then Exit Sub
        If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Tag")) <> "B" Then Exit Sub

        'Search for Opent node based on tag
        'If it is not found then open node and search for the selected node
        blnSearchThread = True

        strRootPath = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Path"))
        DirNode = trvExplorer.FindNodeByFieldValue("Path", strRootPath)

        If DirNode Is Nothing Then
            Try
                ' For "A\B\C" the loop visits "A" and then "A\B", filling each one that has no
                ' child nodes yet, so the final lookup of "A\B\C" can find it. The last segment is
                ' left out because it is the target itself.
                strValues = strRootPath.Split("\")

                For n = 0 To strValues.Length - 2
                    If n = 0 Then
                        ParentNode = trvExplorer.FindNodeByFieldValue("Path", strValues(n))
                    Else
                        ParentNode = trvExplorer.FindNodeByFieldValue("Path", ParentNode("Path") & "\" & strValues(n))
                    End If

                    If ParentNode.FirstNode Is Nothing Then
                        clsTree.FillFolder(ParentNode)
                    End If
                Next

                DirNode = trvExplorer.FindNodeByFieldValue("Path", strRootPath)
            Catch ex As Exception

            End Try
        End If

        ' When the path has no matching tab, selectTabPage returns False and the last tab is
        ' chosen. The Explorer context is then set and the tab refilled. If no node was found,
        ' including after a failure above, nothing changes.
        If Not DirNode Is Nothing Then
            trvExplorer.SetFocusedNode(DirNode)
            If selectTabPage(strRootPath) = False Then
                tcMain.SelectedTabPage = tcMain.TabPages(tcMain.TabPages.Count - 1)

            End If
            setModuleContext("Explorer")
            FillTabPage()
            Exit Sub
        End If
    End Sub
    Private Function Thumbnailabort() As Boolean
    End Function
    ''' <summary>
    ''' A right-click only sets blnflgSSCheckRightclick and returns without moving focus. Other
    ''' buttons clear the flag and focus the node under the cursor.
    ''' </summary>
    Private Sub trvSearch_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvSearch.MouseDown
        Try
            Dim hitInfo As DevExpress.XtraTreeList.TreeListHitInfo = Nothing
            If e.Button = Windows.Forms.MouseButtons.Right Then
                blnflgSSCheckRightclick = True
                Exit Sub
            Else
                blnflgSSCheckRightclick = False
            End If

            hitInfo = Me.trvSearch.CalcHitInfo(New System.Drawing.Point(e.X, e.Y))

            If Not hitInfo.Node Is Nothing Then
                trvSearch.SetFocusedNode(hitInfo.Node)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' While OCR is unregistered, each tick refreshes the license and shows the remaining trial
    ''' pages. Polling then runs only when blnSearchThread is True and no backup or restore is
    ''' running. A row with either flag "Y" shows the tray icon and sets the matching flag, which
    ''' this method never clears. Counts and notes are copied from each flagged row, so the last one
    ''' wins.
    ''' </summary>
    Public Sub tmrCheckForNewTasks_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrCheckForNewTasks.Tick
        Dim dsNewTasksAndNotes As DataSet
        Dim intCount As Integer

        Try
            If blnOCR_Register = False Then
                OCRLicenseKey()
                BarstaticOcr.Caption = "OCR trial pgs remaining: " + iOcrPg.ToString
                BarstaticOcr.Hint = "OCR trial pgs remaining: " + iOcrPg.ToString
            End If

            ''Check if new task or task note has came.
            If blnSearchThread = False Then Exit Sub
            If blnBackupRestoreRunning = True Then Exit Sub

            ' The shared lists are rebuilt before each call; names and values pair by index.
            arrParam = New ArrayList
            arrValue = New ArrayList

            arrParam.Add("userid") : arrValue.Add(strUserId)

            dsNewTasksAndNotes = objDB.storeProcedureDataset("check_new_task_and_notes", arrParam, arrValue, Nothing)

            For intCount = 0 To dsNewTasksAndNotes.Tables(0).Rows.Count - 1
                If dsNewTasksAndNotes.Tables(0).Rows(intCount).Item("newtaskinflag") = "Y" Or dsNewTasksAndNotes.Tables(0).Rows(intCount).Item("newtaskoutflag") = "Y" Then
                    TaskNotify.Visible = True
                    If dsNewTasksAndNotes.Tables(0).Rows(intCount).Item("newtaskinflag") = "Y" Then blnNewTaskInFlag = True
                    If dsNewTasksAndNotes.Tables(0).Rows(intCount).Item("newtaskoutflag") = "Y" Then blnNewTaskOutFlag = True


                    NewTasksIn = dsNewTasksAndNotes.Tables(0).Rows(intCount).Item("newtasksin")
                    NewTaskInNotes = dsNewTasksAndNotes.Tables(0).Rows(intCount).Item("taskinnotes")
                    NewTaskOutNotes = dsNewTasksAndNotes.Tables(0).Rows(intCount).Item("taskoutnotes")
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing until blnSearchThread is True. Otherwise it hides the icon and brings the form
    ''' forward, restoring it if minimized or showing it if hidden. It then opens the Task view and
    ''' refreshes indicators before reporting the alert as answered through response_task_alert.
    ''' </summary>
    Private Sub TaskNotify_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TaskNotify.DoubleClick
        Try
            ''If the main form is not ready to be run, dont run the task
            If blnSearchThread = False Then Exit Sub
            ''hide the icon.
            TaskNotify.Visible = False


            ''Make sure that the Form is shown.
            If Me.Visible = True Then
                Me.Activate()
                If Me.WindowState = FormWindowState.Minimized Then
                    Me.WindowState = FormWindowState.Normal
                End If
            Else
                Me.Visible = True
            End If
            ''Go to appropriate Task/Messages Tab
            If blnNewTaskInFlag = True Then
                ' Only the incoming flag is cleared here; the outgoing flag set by the timer is
                ' left as is.
                blnNewTaskInFlag = False

            End If

            setModuleContext("Task")
            FillTabPage() ''Fills the tab page with the appropriate DevExpress Grid/TreeView.

            ''Also it will refresh the indicators Al so,
            GetTaskIndicators()

            trvTask.Refresh()

            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Add("userid") : arrParam.Add("tasktype")
            arrValue.Add(strUserId) : arrValue.Add("Alert")
            objDB.storeProcedureNonQuery("response_task_alert", arrParam, arrValue)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Has the SessionEndingEventArgs handler signature and only records the pending exit in
    ''' blnExit.
    ''' </summary>
    Public Sub SessionEnd(ByVal sender As Object, ByVal e As Microsoft.Win32.SessionEndingEventArgs)
        Try
            blnExit = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Editing in the tree is switched off whenever it loses focus, so it never stays editable
    ''' after the user moves away.
    ''' </summary>
    Private Sub trvExplorer_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvExplorer.LostFocus
        Try
            trvExplorer.OptionsBehavior.Editable = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' With at least one row selected, reads the first selected row's Tag and picks the menu state
    ''' from the focused tree node's Tag and Level. For row tags, "a" gives (2,"E","S"), "b" and "z"
    ''' give (5,"FD","S"), and "c" gives ("5","FL","S"). Node tags or row tags not listed leave the
    ''' menu unchanged.
    ''' </summary>
    Public Sub ClickOnLocalGrid()
        Dim strTag As String
        Try
            If gvActiveView.SelectedRowsCount > 0 Then
                strTag = gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "Tag")


                Select Case trvExplorer.FocusedNode.Tag

                    ' LC and MWN nodes get the same state whatever row is selected.
                    Case "LC", "MWN"
                        LCMenuEnableDisable(2, "E", "S")
                    Case "MC"
                        ' Level 1 of an MC node gets the "a" state; deeper levels depend on the
                        ' row tag.
                        If trvExplorer.FocusedNode.Level = 1 Then
                            LCMenuEnableDisable(2, "E", "S")
                        Else
                            Select Case strTag
                                Case "a"
                                    ''This is document 
                                    LCMenuEnableDisable(2, "E", "S")
                                Case "b"
                                    LCMenuEnableDisable(5, "FD", "S")
                                Case "z"
                                    LCMenuEnableDisable(5, "FD", "S")
                                Case "c"
                                    LCMenuEnableDisable("5", "FL", "S")
                            End Select
                        End If
                    Case "MN"
                        If trvExplorer.FocusedNode.Level = 1 Then
                            LCMenuEnableDisable(2, "E", "S")
                        ElseIf trvExplorer.FocusedNode.Level = 2 Then
                            ' Column 0 of the focused level-2 node is its caption. The "Computers
                            ' Near Me" node gets the same state as level 1.
                            If trvExplorer.FocusedNode(0) = "Computers Near Me" Then
                                LCMenuEnableDisable(2, "E", "S")
                            Else
                                Select Case strTag
                                    Case "a"
                                        LCMenuEnableDisable(2, "E", "S")
                                    Case "b"
                                        LCMenuEnableDisable(5, "FD", "S")
                                    Case "z"
                                        LCMenuEnableDisable(5, "FD", "S")
                                    Case "c"
                                        LCMenuEnableDisable("5", "FL", "S")
                                End Select
                            End If
                        Else
                            Select Case strTag
                                Case "a"

                                    LCMenuEnableDisable(2, "E", "S")
                                Case "b"
                                    LCMenuEnableDisable(5, "FD", "S")
                                Case "z"
                                    LCMenuEnableDisable(5, "FD", "S")
                                Case "c"
                                    LCMenuEnableDisable("5", "FL", "S")
                            End Select
                        End If
                    ' DT and MD nodes choose only by row tag, at any level.
                    Case "DT", "MD"
                        Select Case strTag
                            Case "a"
                                LCMenuEnableDisable(2, "E", "S")
                            Case "b"
                                LCMenuEnableDisable(5, "FD", "S")
                            Case "z"
                                LCMenuEnableDisable(5, "FD", "S")
                            Case "c"
                                LCMenuEnableDisable("5", "FL", "S")
                        End Select
                End Select
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
