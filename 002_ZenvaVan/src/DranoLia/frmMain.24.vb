' Keeps the main window's commands in step with the selection and handles several window-wide
' chores. MenuEnableDisable sets menu items and toolbar buttons from the kind of the selected item
' and from its check-out, selection and search state. It decides Paste from the internal list
' arrCutCopyList or, failing that, from the Windows clipboard. PendingReminder shows reminders due
' since a stored time, DisposePicture releases grid thumbnails, CloseTabLocalComputer closes tabs
' whose local path is gone, and SetDocumentTaskToolbar sets the task buttons from gvTasks. Most
' members catch exceptions, write them with WriteLog and show them only when show_error is set.
Imports Microsoft.Win32
Imports System.IO
Imports System.Xml
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList.Nodes

Namespace DranoLia
' Members of frmMain that the program calls.
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' SaveTabCrash wraps HandlePasteMenu so that MenuEnableDisable can run it through Invoke on
    ''' the form's own thread.
    ''' </summary>
    Private Delegate Sub PasteMenu()
    Private SaveTabCrash As PasteMenu = New PasteMenu(AddressOf HandlePasteMenu)

    ''' <summary>
    ''' Enables Paste on the toolbar and the menu only when the clipboard holds a file-drop list.
    ''' GetDataObject can return Nothing, which disables both. The new DataObject is replaced at
    ''' once by the clipboard's object.
    ''' </summary>
    Private Sub HandlePasteMenu()
        Dim data As New DataObject()
        data = Clipboard.GetDataObject
        If data IsNot Nothing AndAlso data.GetDataPresent(DataFormats.FileDrop) Then
            tbtnPaste.Enabled = True
            mnuPaste.Enabled = True
        Else
            tbtnPaste.Enabled = False
            mnuPaste.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Sets menu and toolbar state from the item kind in the first two characters of Strstring (DV,
    ''' DR, FD, FL, DD or MF); other prefixes skip the Select and reach only the closing steps.
    ''' Multiple is "S" or "M". strOptional is the check-out state 0 to 4, or 5 for DV delete.
    ''' strCheck 1 blocks export and rename, strControl "T" marks the tree as source, strMod "F"
    ''' marks search results, and strVer "V" marks a version row. Later steps override earlier ones.
    ''' </summary>
    Public Sub MenuEnableDisable(ByVal Strstring As String, Optional ByVal Multiple As String = "S", Optional ByVal strOptional As String = "0", Optional ByVal strCheck As String = "0", Optional ByVal strControl As String = "T", Optional ByVal strMod As String = "E", Optional ByVal strVer As String = "N")
        ' This line runs outside the Try, so a Strstring that is Nothing or shorter than two
        ' characters throws to the caller instead of being logged.
        Dim strval As String = Strstring.ToString.Substring(0, 2)
        Dim dataobjSelFiles As DataObject
        Try
            ' In search mode nothing is changed unless blnSearchThread is set.
            If strMod = "F" Then
                If blnSearchThread = False Then
                    Exit Sub
                End If
            End If
            Select Case strval
                Case "DV"
                    mnuNewCabFol.Caption = "&New Cabinet"
                    mnuNewCabFol.Enabled = True
                    mnuCheckin.Enabled = False
                    mnuCheckout.Enabled = False
                    mnuUndoCheckout.Enabled = False
                    mnuImportDocs.Enabled = False
                    mnuScanDocs.Enabled = False
                    mnuCreateLink.Enabled = False
                    mnuPrint.Enabled = True
                    mnuSubExport.Enabled = False
                    mnuCut.Enabled = False
                    mnucopy.Enabled = False
                    mnuPaste.Enabled = False
                    mnuSelectAll.Enabled = True
                    popCustomizeGridBlank.Enabled = False
                    mnuThumbnails.Enabled = True
                    mnuVersionHistory.Enabled = False
                    tbtnNew.Enabled = True
                    tbtnthumbnails.Enabled = True
                    tbtnImport.Enabled = False
                    tbtnScan.Enabled = False
                    tbtnCut.Enabled = False
                    tbtnCopy.Enabled = False
                    tbtnPaste.Enabled = False
                    pnlPrevNext.Visible = False
                    cmdPrevPg.Visible = False
                    cmdNextPg.Visible = False
                    cmdOpenFile.Visible = False
                    ' strOptional is compared with numbers through implicit conversion, so a
                    ' non-numeric value throws and is logged. The delete enabled here is disabled
                    ' again just below when strControl is "T".
                    If strOptional = 5 Then
                        tbtnDelete.Enabled = True
                        mnuDelete.Enabled = True
                    End If
                    ' With the tree as source, the item-level actions are off. From the grid they
                    ' are on, except Rename and Open in New Tab for a multiple selection.
                    If strControl = "T" Then
                        mnuOpenNewTab.Enabled = False
                        mnuBurnToCDDVD.Enabled = False
                        mnuSubExport.Enabled = False
                        mnuFolder.Enabled = False
                        mnuDelete.Enabled = False
                        mnuRename.Enabled = False
                        mnuProperties.Enabled = False
                        tbtnDelete.Enabled = False
                        popFlag.Enabled = False
                    Else
                        popFlag.Enabled = True
                        mnuBurnToCDDVD.Enabled = True
                        mnuSubExport.Enabled = True
                        mnuFolder.Enabled = True
                        mnuDelete.Enabled = True
                        mnuProperties.Enabled = True
                        tbtnDelete.Enabled = True
                        If Multiple = "M" Then
                            mnuRename.Enabled = False
                            mnuOpenNewTab.Enabled = False
                        Else
                            mnuOpenNewTab.Enabled = True
                            mnuRename.Enabled = True
                        End If
                    End If
                ' Cabinet rows: the New command becomes New Folder; import, scan, export and
                ' delete are on, while cut and copy are off.
                Case "DR"
                    mnuNewCabFol.Caption = "&New Folder"
                    mnuNewCabFol.Enabled = True
                    mnuCheckin.Enabled = False
                    mnuCheckout.Enabled = False
                    mnuUndoCheckout.Enabled = False
                    mnuImportDocs.Enabled = True
                    mnuScanDocs.Enabled = True
                    mnuCreateLink.Enabled = False
                    mnuBurnToCDDVD.Enabled = True
                    mnuSubExport.Enabled = True
                    mnuFolder.Enabled = True
                    mnuPrint.Enabled = True
                    mnuCut.Enabled = False
                    mnucopy.Enabled = False
                    mnuDelete.Enabled = True
                    mnuSelectAll.Enabled = True
                    mnuProperties.Enabled = True
                    popCustomizeGridBlank.Enabled = True
                    tbtnNew.Enabled = True
                    tbtnImport.Enabled = True
                    tbtnScan.Enabled = True
                    tbtnCut.Enabled = False
                    tbtnCopy.Enabled = False
                    tbtnDelete.Enabled = True
                    tbtnRecycleBin.Enabled = True
                    tbtnthumbnails.Enabled = True
                    ' A pending internal cut or copy enables Paste at once. Otherwise the
                    ' clipboard test runs through Invoke so that it happens on the form's thread,
                    ' because clipboard access needs an STA thread.
                    If Not arrCutCopyList Is Nothing AndAlso arrCutCopyList.Count > 0 Then
                        tbtnPaste.Enabled = True
                        mnuPaste.Enabled = True
                    Else
                        Invoke(Me.SaveTabCrash)
                    End If
                    If Multiple = "S" Then
                        mnuRename.Enabled = True
                        mnuOpenNewTab.Enabled = True
                    ElseIf Multiple = "M" Then
                        mnuRename.Enabled = False
                        mnuOpenNewTab.Enabled = False
                    End If
                    If strControl = "T" Then
                        popFlag.Enabled = False
                    Else
                        popFlag.Enabled = True
                    End If
                    If Multiple = "M" Then
                        mnuOpenNewTab.Enabled = False
                    Else
                        mnuOpenNewTab.Enabled = True
                    End If
                Case "FD"
                    mnuNewCabFol.Caption = "&New Folder"
                    mnuNewCabFol.Enabled = True
                    mnuPrint.Enabled = True
                    ' Check-out states: 0 allows Check Out and Cut; 1 and 3 allow Check In and
                    ' Undo; 2 and 4 allow only Undo. Rename follows the same split but is set
                    ' again by Multiple further down.
                    If strOptional = 0 Then
                        mnuCheckout.Enabled = True
                        mnuUndoCheckout.Enabled = False
                        mnuCheckin.Enabled = False
                        tbtnCut.Enabled = True
                        mnuCut.Enabled = True
                        mnuRename.Enabled = True
                    ElseIf strOptional = 1 Then
                        mnuCheckin.Enabled = True
                        mnuCheckout.Enabled = False
                        mnuUndoCheckout.Enabled = True
                        tbtnCut.Enabled = False
                        mnuCut.Enabled = False
                        mnuRename.Enabled = False
                    ElseIf strOptional = 2 Then
                        mnuCheckin.Enabled = False
                        mnuCheckout.Enabled = False
                        mnuUndoCheckout.Enabled = True
                        tbtnCut.Enabled = False
                        mnuCut.Enabled = False
                        mnuRename.Enabled = False
                    ElseIf strOptional = 3 Then
                        mnuCheckin.Enabled = True
                        mnuCheckout.Enabled = False
                        mnuUndoCheckout.Enabled = True
                        mnuRename.Enabled = False
                    ElseIf strOptional = 4 Then
                        mnuCheckin.Enabled = False
                        mnuCheckout.Enabled = False
                        mnuUndoCheckout.Enabled = True
                        tbtnCut.Enabled = False
                        mnuCut.Enabled = False
                        mnuRename.Enabled = False
                    End If
                    mnuImportDocs.Enabled = True
                    mnuScanDocs.Enabled = True
                    mnuCreateLink.Enabled = False
                    mnuBurnToCDDVD.Enabled = True
                    mnuSubExport.Enabled = True
                    mnuFolder.Enabled = True
                    If Multiple = "S" Then
                        mnuRename.Enabled = True
                        mnuOpenNewTab.Enabled = True
                    ElseIf Multiple = "M" Then
                        mnuRename.Enabled = False
                        mnuOpenNewTab.Enabled = False
                    End If
                    mnucopy.Enabled = True
                    mnuDelete.Enabled = True
                    mnuSelectAll.Enabled = True
                    mnuProperties.Enabled = True
                    popCustomizeGridBlank.Enabled = True
                    mnuThumbnails.Enabled = True
                    mnuVersionHistory.Enabled = False
                    tbtnNew.Enabled = True
                    tbtnImport.Enabled = True
                    tbtnScan.Enabled = True

                    tbtnCopy.Enabled = True
                    tbtnDelete.Enabled = True
                    tbtnRecycleBin.Enabled = True
                    tbtnthumbnails.Enabled = True

                    'this code allows to paste only when file is cut/copy
                    If Not arrCutCopyList Is Nothing AndAlso arrCutCopyList.Count > 0 Then
                        tbtnPaste.Enabled = True
                        mnuPaste.Enabled = True
                    Else
                        ' When the internal cut/copy list is empty, file-drop data on the Windows
                        ' clipboard still enables paste. For example, files copied in Explorer can
                        ' be pasted here. An empty clipboard gives Nothing under Mono.
                        dataobjSelFiles = New DataObject
                        dataobjSelFiles = Clipboard.GetDataObject
                        If dataobjSelFiles IsNot Nothing AndAlso dataobjSelFiles.GetDataPresent(DataFormats.FileDrop) Then
                            tbtnPaste.Enabled = True
                            mnuPaste.Enabled = True
                        Else
                            tbtnPaste.Enabled = False
                            mnuPaste.Enabled = False
                        End If
                    End If
                    ' Open in New Tab needs the grid as source and a single selection.
                    If strControl = "T" OrElse Multiple = "M" Then
                        mnuOpenNewTab.Enabled = False
                    Else
                        mnuOpenNewTab.Enabled = True
                    End If
                    If strControl = "T" Then
                        popFlag.Enabled = False
                    Else
                        popFlag.Enabled = True
                    End If
                Case "FL"
                    mnuNewCabFol.Caption = "&New Folder"
                    mnuOpenNewTab.Enabled = False
                    mnuNewCabFol.Enabled = True
                    mnuPrint.Enabled = True
                    If Multiple = "S" Then
                        ' A row whose LinkTo is DBNull is an original, and only then may a link be
                        ' made from it.
                        If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("LinkTo")) Is DBNull.Value Then
                            mnuCreateLink.Enabled = True
                        Else
                            mnuCreateLink.Enabled = False
                        End If
                        mnuRename.Enabled = True
                        mnuVersionHistory.Enabled = True
                        ' The PDF tools are judged by the extension in the Name column and are off
                        ' in states 1 to 3. For other extensions they keep whatever state they had
                        ' before.
                        If IO.Path.GetExtension(CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Name")))).ToUpper = ".PDF" Then
                            If strOptional = 1 Or strOptional = 2 Or strOptional = 3 Then
                                popmnuSplitPdf.Enabled = False
                                popmnuApndPdf.Enabled = False
                                popReorderGrid.Enabled = False
                            Else
                                popmnuSplitPdf.Enabled = True
                                popmnuApndPdf.Enabled = True
                                popReorderGrid.Enabled = True
                            End If
                        Else
                        End If
                    ElseIf Multiple = "M" Then
                        mnuCreateLink.Enabled = False
                        mnuRename.Enabled = False
                        mnuVersionHistory.Enabled = False
                    End If
                    ' Same check-out split as for folders, except that Rename is cleared in every
                    ' state from 1 to 4.
                    If strOptional = 0 Then
                        mnuCheckout.Enabled = True
                        mnuUndoCheckout.Enabled = False
                        mnuCheckin.Enabled = False
                        mnuCut.Enabled = True
                        tbtnCut.Enabled = True
                    ElseIf strOptional = 1 Then
                        mnuCheckin.Enabled = True
                        mnuCheckout.Enabled = False
                        mnuUndoCheckout.Enabled = True
                        mnuRename.Enabled = False
                        mnuCut.Enabled = False
                        tbtnCut.Enabled = False
                    ElseIf strOptional = 2 Then
                        mnuCheckin.Enabled = False
                        mnuCheckout.Enabled = False
                        mnuUndoCheckout.Enabled = True
                        mnuRename.Enabled = False
                        mnuCut.Enabled = False
                        tbtnCut.Enabled = False
                    ElseIf strOptional = 3 Then
                        mnuCheckin.Enabled = True
                        mnuCheckout.Enabled = False
                        mnuUndoCheckout.Enabled = True
                        mnuRename.Enabled = False
                        mnuCut.Enabled = False
                        tbtnCut.Enabled = False
                    ElseIf strOptional = 4 Then
                        mnuCheckin.Enabled = False
                        mnuCheckout.Enabled = False
                        mnuUndoCheckout.Enabled = True
                        mnuRename.Enabled = False
                        mnuCut.Enabled = False
                        tbtnCut.Enabled = False
                    End If
                    mnuImportDocs.Enabled = True
                    mnuScanDocs.Enabled = True
                    mnuBurnToCDDVD.Enabled = True
                    mnuSubExport.Enabled = True
                    mnuFolder.Enabled = True
                    mnucopy.Enabled = True
                    mnuDelete.Enabled = True
                    mnuSelectAll.Enabled = True
                    mnuProperties.Enabled = True
                    popCustomizeGridBlank.Enabled = True
                    mnuThumbnails.Enabled = True
                    tbtnNew.Enabled = True
                    tbtnImport.Enabled = True
                    tbtnScan.Enabled = True

                    tbtnCopy.Enabled = True
                    tbtnDelete.Enabled = True
                    tbtnRecycleBin.Enabled = True
                    tbtnthumbnails.Enabled = True
                    'Code will check this folder is already checked out by other user o not. 
                    If strCheck = 1 Then
                        mnuBurnToCDDVD.Enabled = False
                        mnuSubExport.Enabled = False
                        mnuRename.Enabled = False
                    End If

                    'this code allows to paste only when file is cut/copy
                    If Not arrCutCopyList Is Nothing AndAlso arrCutCopyList.Count > 0 Then
                        tbtnPaste.Enabled = True
                        mnuPaste.Enabled = True
                    Else
                        dataobjSelFiles = New DataObject
                        dataobjSelFiles = Clipboard.GetDataObject
                        If dataobjSelFiles IsNot Nothing AndAlso dataobjSelFiles.GetDataPresent(DataFormats.FileDrop) Then
                            tbtnPaste.Enabled = True
                            mnuPaste.Enabled = True
                        Else
                            tbtnPaste.Enabled = False
                            mnuPaste.Enabled = False
                        End If
                    End If
                    If strControl = "T" Then
                        popFlag.Enabled = False
                    Else
                        popFlag.Enabled = True
                    End If
                    ' A version row overrides everything above. Only Print, Copy, Delete, Select
                    ' All, the Thumbnails menu and Recycle Bin stay usable, and Explorer and Paste
                    ' are turned off.
                    If strVer = "V" Then
                        mnuNewCabFol.Caption = "&New Folder"
                        mnuNewCabFol.Enabled = False
                        mnuCheckin.Enabled = False
                        mnuCheckout.Enabled = False
                        mnuUndoCheckout.Enabled = False
                        mnuImportDocs.Enabled = False
                        mnuScanDocs.Enabled = False
                        mnuCreateLink.Enabled = False
                        mnuBurnToCDDVD.Enabled = False
                        mnuSubExport.Enabled = False
                        mnuFolder.Enabled = False
                        mnuPrint.Enabled = True
                        mnuCut.Enabled = False
                        mnucopy.Enabled = True
                        mnuDelete.Enabled = True
                        mnuSelectAll.Enabled = True
                        mnuProperties.Enabled = False
                        popCustomizeGridBlank.Enabled = False
                        mnuThumbnails.Enabled = True
                        mnuVersionHistory.Enabled = False
                        tbtnNew.Enabled = False
                        tbtnImport.Enabled = False
                        tbtnScan.Enabled = False
                        tbtnCut.Enabled = False
                        tbtnCopy.Enabled = True
                        tbtnDelete.Enabled = True
                        tbtnRecycleBin.Enabled = True
                        tbtnthumbnails.Enabled = False
                        tbtnExplorer.Enabled = False
                        tbtnPaste.Enabled = False

                        mnuRename.Enabled = False
                        mnuOpenNewTab.Enabled = False
                    End If
                ' DD items get a fixed state: New, Import and Scan are on and Paste follows the
                ' cut list or clipboard, while cut, copy, delete, rename, export and properties
                ' are off.
                Case "DD"
                    mnuNewCabFol.Caption = "&New Folder"
                    mnuOpenNewTab.Enabled = False
                    mnuNewCabFol.Enabled = True
                    mnuPrint.Enabled = True
                    mnuCheckout.Enabled = False
                    mnuUndoCheckout.Enabled = False
                    mnuCheckin.Enabled = False
                    mnuImportDocs.Enabled = True
                    mnuScanDocs.Enabled = True
                    mnuCreateLink.Enabled = False
                    mnuBurnToCDDVD.Enabled = False
                    mnuSubExport.Enabled = False
                    mnuFolder.Enabled = False
                    mnuCut.Enabled = False
                    mnucopy.Enabled = False
                    mnuDelete.Enabled = False
                    mnuRename.Enabled = False
                    mnuSelectAll.Enabled = True
                    mnuProperties.Enabled = False
                    popCustomizeGridBlank.Enabled = True
                    mnuThumbnails.Enabled = True
                    mnuVersionHistory.Enabled = False
                    tbtnNew.Enabled = True
                    tbtnImport.Enabled = True
                    tbtnScan.Enabled = True
                    tbtnCut.Enabled = False
                    tbtnCopy.Enabled = False
                    tbtnDelete.Enabled = False
                    tbtnRecycleBin.Enabled = True
                    tbtnthumbnails.Enabled = True
                    If Not arrCutCopyList Is Nothing AndAlso arrCutCopyList.Count > 0 Then
                        tbtnPaste.Enabled = True
                        mnuPaste.Enabled = True
                    Else
                        dataobjSelFiles = New DataObject
                        dataobjSelFiles = Clipboard.GetDataObject
                        If dataobjSelFiles IsNot Nothing AndAlso dataobjSelFiles.GetDataPresent(DataFormats.FileDrop) Then
                            tbtnPaste.Enabled = True
                            mnuPaste.Enabled = True
                        Else
                            tbtnPaste.Enabled = False
                            mnuPaste.Enabled = False
                        End If
                    End If
                Case "MF"
                    mnuNewCabFol.Caption = "&New Folder"
                    mnuNewCabFol.Enabled = True
                    mnuOpenNewTab.Enabled = False
                    mnuPrint.Enabled = True
                    ' Only the check-in menus depend on strOptional here; Cut and Copy stay on in
                    ' every state.
                    If strOptional = 0 Then
                        mnuCheckout.Enabled = True
                        mnuUndoCheckout.Enabled = False
                        mnuCheckin.Enabled = False
                    ElseIf strOptional = 1 Then
                        mnuCheckin.Enabled = True
                        mnuCheckout.Enabled = False
                        mnuUndoCheckout.Enabled = True
                    ElseIf strOptional = 2 Then
                        mnuCheckin.Enabled = False
                        mnuCheckout.Enabled = False
                        mnuUndoCheckout.Enabled = True
                    ElseIf strOptional = 3 Then
                        mnuCheckin.Enabled = True
                        mnuCheckout.Enabled = False
                        mnuUndoCheckout.Enabled = True
                    ElseIf strOptional = 4 Then
                        mnuCheckin.Enabled = False
                        mnuCheckout.Enabled = False
                        mnuUndoCheckout.Enabled = False
                        mnuUndoCheckout.Enabled = True
                    End If
                    mnuImportDocs.Enabled = True
                    mnuScanDocs.Enabled = True
                    mnuCreateLink.Enabled = False
                    mnuBurnToCDDVD.Enabled = True
                    mnuSubExport.Enabled = True
                    mnuFolder.Enabled = True
                    mnuCut.Enabled = True
                    mnucopy.Enabled = True
                    mnuDelete.Enabled = True
                    mnuSelectAll.Enabled = True
                    mnuProperties.Enabled = True
                    If Multiple = "S" Then
                        mnuRename.Enabled = True
                    ElseIf Multiple = "M" Then
                        mnuRename.Enabled = False
                    End If
                    popCustomizeGridBlank.Enabled = True
                    mnuThumbnails.Enabled = True
                    mnuVersionHistory.Enabled = False
                    tbtnNew.Enabled = True
                    tbtnImport.Enabled = True
                    tbtnScan.Enabled = True
                    tbtnCut.Enabled = True
                    tbtnCopy.Enabled = True
                    tbtnDelete.Enabled = True
                    tbtnRecycleBin.Enabled = True
                    tbtnthumbnails.Enabled = True
                    If Not arrCutCopyList Is Nothing AndAlso arrCutCopyList.Count > 0 Then
                        tbtnPaste.Enabled = True
                        mnuPaste.Enabled = True
                    Else
                        dataobjSelFiles = New DataObject
                        dataobjSelFiles = Clipboard.GetDataObject
                        If dataobjSelFiles IsNot Nothing AndAlso dataobjSelFiles.GetDataPresent(DataFormats.FileDrop) Then
                            tbtnPaste.Enabled = True
                            mnuPaste.Enabled = True
                        Else
                            tbtnPaste.Enabled = False
                            mnuPaste.Enabled = False
                        End If
                    End If
            End Select

            ' Search results cannot take new items, imports or pastes, so these are forced off
            ' after any case. Save Search is offered only for an unsaved search whose tab already
            ' holds controls while blnSearchThread is set.
            If strMod = "F" Then
                mnuNewCabFol.Enabled = False
                tbtnNew.Enabled = False
                tbtnImport.Enabled = False
                mnuImportDocs.Enabled = False
                tbtnScan.Enabled = False
                mnuScanDocs.Enabled = False
                mnuThumbnails.Enabled = True
                mnuSubArrangeIcon.Enabled = False
                tbtnPaste.Enabled = False
                mnuPaste.Enabled = False
                If blnSaveSearch = False Then
                    If objMain.tcmain.SelectedTabPage.Controls.Count > 0 AndAlso blnSearchThread = True Then
                        tbtnSaveSearch.Enabled = True
                    Else
                        tbtnSaveSearch.Enabled = False
                    End If
                Else
                    tbtnSaveSearch.Enabled = False
                End If
            End If
            ' This step runs last, so thumbnail mode disables Print whatever a case set.
            If blnthumbnail = True Then
                mnuPrint.Enabled = False
            Else
                mnuPrint.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The client socket is created before LoadMain runs, and the form becomes visible only after
    ''' LoadMain returns. An exception in either step is logged and leaves the form hidden.
    ''' </summary>
    Public Sub SocketLoadMain()
        Try
            If strConnectMode = True Then
                mySocket = New clsClientSocket()
                LoadMain()
                Me.Visible = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)

            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try
    End Sub

    Public Sub PendingReminder()

        Try

            Dim dtpending As New DataTable
            Dim tempdate As Date
            Dim strAppClosetime As String
            Dim T As Byte
            Dim x As Short
            Dim H, n, Pn As Byte
            Dim taskdate As Date
            Dim i As Integer

            ' The stored time is cut up by position: a two-digit month at 0, the day at 3, a
            ' four-digit year at 6, the hour at 11 and the minute at 14, each converted
            ' implicitly. A shorter or differently laid-out string throws, and no reminder is
            ' shown.
            strAppClosetime = getXml("ApplicationCloseTime")
            If strAppClosetime = "" Then Exit Sub
            H = strAppClosetime.Substring(0, 2)
            T = strAppClosetime.Substring(3, 2)
            x = strAppClosetime.Substring(6, 4)
            n = strAppClosetime.Substring(11, 2)
            Pn = strAppClosetime.Substring(14, 2)

            tempdate = New Date(x, H, T, n, Pn, 0)
            ' Works on a copy of dtPersonalTask, so the loop sees a fixed set of rows.
            dtpending = dtPersonalTask.Copy()

            With dtpending

                For i = 0 To .Rows.Count - 1

                    If Not .Rows(i)("reminderdate") Is DBNull.Value Then

                        ' Reminder date and time are joined with a space and converted to Date
                        ' using the current culture. A row that does not parse ends the loop, and
                        ' the later rows get no reminder.
                        taskdate = CStr(.Rows(i)("reminderdate") & " " & .Rows(i)("remindertime"))
                        ' Only reminders that fell between the stored time and now are shown, with
                        ' one frmReminder per task.
                        If taskdate >= tempdate And taskdate <= Now Then

                            If .Rows(i)("duedate") Is DBNull.Value Then

                                ' Task ids starting with TR or RS also pass the member id and
                                ' name, while others pass Nothing for both. A missing due date is
                                ' passed as Nothing.
                                If .Rows(i)("taskid").ToString.Substring(0, 2) = "TR" Or .Rows(i)("taskid").ToString.Substring(0, 2) = "RS" Then
                                    Dim reminderform As New frmReminder(.Rows(i)("taskid"), .Rows(i)("tasktitle"), Nothing, .Rows(i)("memberid"), .Rows(i)("membername"))
                                    reminderform.Show()
                                Else
                                    Dim reminderform As New frmReminder(.Rows(i)("taskid"), .Rows(i)("tasktitle"), Nothing, Nothing, Nothing)
                                    reminderform.Show()
                                End If

                            Else
                                If .Rows(i)("taskid").ToString.Substring(0, 2) = "TR" Or .Rows(i)("taskid").ToString.Substring(0, 2) = "RS" Then
                                    Dim reminderform As New frmReminder(.Rows(i)("taskid"), .Rows(i)("tasktitle"), .Rows(i)("duedate"), .Rows(i)("memberid"), .Rows(i)("membername"))
                                    reminderform.Show()
                                Else
                                    Dim reminderform As New frmReminder(.Rows(i)("taskid"), .Rows(i)("tasktitle"), .Rows(i)("duedate"), Nothing, Nothing)
                                    reminderform.Show()
                                End If


                            End If

                        End If

                    End If
                Next
            End With

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Skips the three task tabs. On other tabs it disposes the thumbnail object of each row whose
    ''' Tag is "c", through a late-bound Dispose call; DBNull thumbnails are skipped.
    ''' </summary>
    Public Sub DisposePicture()
        Dim idx As Integer
        Dim img As Object
        Try
            If Not (tcmain.SelectedTabPage.Tag = "<Task In>" OrElse tcmain.SelectedTabPage.Tag = "<Task Out>" OrElse tcmain.SelectedTabPage.Tag = "<Personal>") Then
                For idx = 0 To gvActiveView.RowCount - 1
                    If gvActiveView.GetRowCellValue(idx, "Tag") = "c" Then
                        If Not gvActiveView.GetRowCellValue(idx, "Thumbnail") Is DBNull.Value Then
                            If Not TypeOf gvActiveView.GetRowCellValue(idx, "Thumbnail") Is Byte() Then
                                gvActiveView.GetRowCellValue(idx, "Thumbnail").dispose()
                            Else
                                img = CType(gvActiveView.GetRowCellValue(idx, "Thumbnail"), Byte())
                                img = Nothing
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the local-computer tabs whose path was deleted. strDeletedID lists paths separated
    ''' by '@', with an optional trailing '@'; for example, "C:\a@C:\b@" gives C:\a and C:\b.
    ''' </summary>
    Public Sub CloseTabLocalComputer(ByVal strDeletedID As String)
        Try
            If Not strDeletedID Is Nothing And Not strDeletedID = "" Then
                If strDeletedID.EndsWith("@") Then strDeletedID = strDeletedID.Substring(0, strDeletedID.Length - 1)
                Dim arr() As String = Split(strDeletedID, "@")


                Dim i As Short
                Dim j As Short
                Dim tabcnt As Short = 0
                ' Walks the tabs from last to first so that RemoveAt does not shift tabs still to
                ' be visited. Tags without '<' are taken as local paths, and tags such as "<Task
                ' In>" are skipped.
                For j = objMain.tcmain.TabPages.Count - 1 To 0 Step -1
                    If objMain.tcmain.TabPages.Item(j).Tag.ToString.IndexOf("<") < 0 Then
                        tabcnt = tabcnt + 1

                        For i = 0 To arr.Length - 1
                            ' InStr matches any tag that contains the path, so tabs below a
                            ' deleted folder match too. A tab is removed only when neither a
                            ' directory nor a file exists at that path any more.
                            If InStr(objMain.tcmain.TabPages.Item(j).Tag, arr(i)) > 0 Then
                                If Not Directory.Exists(arr(i)) Then
                                    If Not File.Exists(arr(i)) Then
                                        tabcnt = tabcnt - 1

                                        objMain.tcmain.TabPages.RemoveAt(j)
                                    End If
                                End If
                            End If
                        Next
                    End If

                Next
                ' tabcnt counts the local tabs left. When none remain, the last tab is selected
                ' and, if the action came from the tree, tree focus moves to the parent of the
                ' focused node. The Explorer module is then shown if the tree is hidden.
                If tabcnt = 0 Then
                    objMain.tcmain.SelectedTabPage = objMain.tcmain.TabPages.Item(objMain.tcmain.TabPages.Count - 1)

                    If blnClickOnGrid = False Then trvExplorer.SetFocusedNode(trvExplorer.FocusedNode.ParentNode)
                    If objMain.trvExplorer.Visible = False Then objMain.setModuleContext("Explorer")
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub



    ''' <summary>
    ''' Sets the task toolbar from the focused row of gvTasks. A task owned by another user (OWNERID
    ''' trimmed before comparing) can be edited and marked done but not deleted or reprioritised. No
    ''' owner value enables only New. The user's own task enables everything, with Priority only
    ''' when STATUS is "C".
    ''' </summary>
    Public Sub SetDocumentTaskToolbar()
        Dim blnSuccess As Boolean
        Try
            If blnSuccess = False Then
                If gvTasks.GetRowCellValue(gvTasks.FocusedRowHandle, "OWNERID") <> Nothing AndAlso gvTasks.GetRowCellValue(gvTasks.FocusedRowHandle, "OWNERID").ToString.Trim <> strUserId Then
                    Me.picNewTask.Enabled = True
                    Me.picDeleteTask.Enabled = False
                    Me.picTaskPriority.Enabled = False
                    Me.picEditTask.Enabled = True
                    Me.picMarkDone.Enabled = True
                ElseIf gvTasks.GetRowCellValue(gvTasks.FocusedRowHandle, "OWNERID") = Nothing Then
                    Me.picNewTask.Enabled = True
                    Me.picEditTask.Enabled = False
                    Me.picDeleteTask.Enabled = False
                    Me.picTaskPriority.Enabled = False
                    Me.picMarkDone.Enabled = False
                Else
                    Me.picNewTask.Enabled = True
                    Me.picEditTask.Enabled = True
                    Me.picDeleteTask.Enabled = True
                    If gvTasks.GetRowCellValue(gvTasks.FocusedRowHandle, "STATUS") = "C" Then
                        Me.picTaskPriority.Enabled = True
                    Else
                        Me.picTaskPriority.Enabled = False
                    End If
                    Me.picMarkDone.Enabled = True
                End If
            Else
                Me.picNewTask.Enabled = False
                Me.picEditTask.Enabled = False
                Me.picDeleteTask.Enabled = False
                Me.picTaskPriority.Enabled = False
                Me.picMarkDone.Enabled = False
            End If

            ' An empty task list leaves only New enabled, whatever the focused row gave.
            If gvTasks.RowCount = 0 Then
                Me.picEditTask.Enabled = False
                Me.picDeleteTask.Enabled = False
                Me.picTaskPriority.Enabled = False
                Me.picMarkDone.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)

            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
