' Sets which menus, toolbar buttons and tree pop-up items of the main form are enabled, and which
' side panels are shown, according to what the user clicked. Each method switches on a kind code
' or node tag, then applies settings that hold for every case, so those later settings win over
' anything a case set. The form-level flags blnClickOnGrid, arrCutCopyList, blnSearchThread and
' blnSaveSearch are only read here, so they must already reflect the current click and selection.
' Paste items follow one rule throughout: enabled when the internal cut/copy list holds entries,
' otherwise only when the system clipboard carries a file-drop list. Exceptions are logged and
' shown in a message box only when show_error is on.
Imports DVProIPC
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DVGridView = DevExpress.XtraGrid.Views.Grid.GridView
Imports GridGroupSummaryItem = DevExpress.XtraGrid.GridGroupSummaryItem
Imports DevExpress.Data
Imports DevExpress.Utils
Imports System.Resources
Imports System.Data.SqlClient
Imports myDB = GalbeRio.clsDBConnNew
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors.Controls
Imports System.Net.Sockets
Imports OpenDialog
Imports TaskScheduler
Imports DevExpress.XtraRichEdit
Imports OpenVault
Imports GalbeRio
Imports GalbeRio.ModMain
Imports VSPDFEditorX

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"
    ''' <summary>
    ''' Updates the grid/list context menu and toolbar for a right-click. Strstring is a numeric
    ''' kind code (2, 4 or 5) and strFileFolder narrows it: "FD" or "FL" inside case 5, "T" and "S"
    ''' in the shared block after the switch.
    ''' </summary>
    Public Sub LCMenuEnableDisable(ByVal Strstring As String, Optional ByVal strFileFolder As String = "E", Optional ByVal Multiple As String = "S")
        Dim data As DataObject
        Try
            ' The string is compared numerically against the integer cases, so "4" matches Case 4.
            ' A non-numeric value raises a conversion error that lands in the Catch, so none of
            ' the shared settings below are applied.
            Select Case Strstring
                ' Nothing under the pointer, so every action that needs a selection or a paste
                ' target is off and only Print stays on.
                Case 2 'Empty space Right clicked
                    mnuBurnToCDDVD.Enabled = False
                    mnuSubExport.Enabled = False
                    mnuCut.Enabled = False
                    mnucopy.Enabled = False
                    mnuPaste.Enabled = False
                    mnuDelete.Enabled = False
                    tbtnCut.Enabled = False
                    tbtnCopy.Enabled = False
                    tbtnPaste.Enabled = False
                    tbtnDelete.Enabled = False
                    mnuRename.Enabled = False
                    tbtnthumbnails.Enabled = False
                    tbtnSaveSearch.Enabled = False
                    mnuPrint.Enabled = True
                    mnuThumbnails.Enabled = False
                ' No item is selected, so cut, copy, delete and export are off, but paste can
                ' still target the current location.
                Case 4
                    mnuCut.Enabled = False
                    mnucopy.Enabled = False
                    mnuDelete.Enabled = False
                    tbtnCut.Enabled = False
                    tbtnCopy.Enabled = False
                    tbtnDelete.Enabled = False
                    mnuBurnToCDDVD.Enabled = False
                    mnuSubExport.Enabled = False
                    ' Paste rule: a non-empty internal cut/copy list enables paste. Otherwise the
                    ' clipboard is checked for file paths, so with an empty list and files copied
                    ' in another program, paste is still enabled.
                    If Not arrCutCopyList Is Nothing Then
                        If arrCutCopyList.Count > 0 Then
                            tbtnPaste.Enabled = True
                            mnuPaste.Enabled = True
                        Else
                            data = New DataObject()
                            data = Clipboard.GetDataObject
                            If data.GetDataPresent(DataFormats.FileDrop) Then
                                tbtnPaste.Enabled = True
                                mnuPaste.Enabled = True
                            Else
                                tbtnPaste.Enabled = False
                                mnuPaste.Enabled = False
                            End If
                        End If
                    Else
                        data = New DataObject()
                        data = Clipboard.GetDataObject
                        If data.GetDataPresent(DataFormats.FileDrop) Then
                            tbtnPaste.Enabled = True
                            mnuPaste.Enabled = True
                        Else
                            tbtnPaste.Enabled = False
                            mnuPaste.Enabled = False
                        End If
                    End If

                    mnuRename.Enabled = False
                    mnuPrint.Enabled = True
                    mnuThumbnails.Enabled = True
                    tbtnthumbnails.Enabled = True
                    ' Open in new tab is switched on only for a grid click with exactly one
                    ' selected row. A grid click with, say, three rows selected leaves the item in
                    ' whatever state it already had.
                    If Not blnClickOnGrid Then
                        mnuOpenNewTab.Enabled = False
                    Else
                        If gvActiveView.SelectedRowsCount = 1 Then
                            mnuOpenNewTab.Enabled = True
                        End If
                    End If

                ' Something is selected, so the selection actions are turned on. Paste follows the
                ' same rule as case 4.
                Case 5
                    mnuCut.Enabled = True
                    mnucopy.Enabled = True
                    mnuDelete.Enabled = True
                    tbtnCut.Enabled = True
                    tbtnCopy.Enabled = True
                    tbtnDelete.Enabled = True
                    mnuBurnToCDDVD.Enabled = True
                    If Not arrCutCopyList Is Nothing Then
                        If arrCutCopyList.Count > 0 Then
                            tbtnPaste.Enabled = True
                            mnuPaste.Enabled = True
                        Else
                            data = New DataObject()
                            data = Clipboard.GetDataObject
                            If data.GetDataPresent(DataFormats.FileDrop) Then
                                tbtnPaste.Enabled = True
                                mnuPaste.Enabled = True
                            Else
                                tbtnPaste.Enabled = False
                                mnuPaste.Enabled = False
                            End If

                        End If
                    Else
                        data = New DataObject()
                        data = Clipboard.GetDataObject
                        If data.GetDataPresent(DataFormats.FileDrop) Then
                            tbtnPaste.Enabled = True
                            mnuPaste.Enabled = True
                        Else
                            tbtnPaste.Enabled = False
                            mnuPaste.Enabled = False
                        End If
                    End If
                    ' "FD" keeps export off and applies the single-row rule for opening a new tab.
                    ' "FL" turns off the folder menu and opening a new tab. Any other value leaves
                    ' those items alone.
                    If strFileFolder = "FD" Then
                        mnuSubExport.Enabled = False
                        If Not blnClickOnGrid Then
                            mnuOpenNewTab.Enabled = False
                        Else
                            If gvActiveView.SelectedRowsCount = 1 Then
                                mnuOpenNewTab.Enabled = True
                            End If

                        End If
                    ElseIf strFileFolder = "FL" Then
                        mnuFolder.Enabled = False
                        mnuOpenNewTab.Enabled = False

                    End If
                    mnuRename.Enabled = False
                    mnuPrint.Enabled = True
                    mnuThumbnails.Enabled = True
                    tbtnthumbnails.Enabled = True

            End Select

            ' Runs after every case and overrides it. For example, mnuSubExport always ends
            ' disabled and mnuSelectAll ends enabled, whatever the case set, unless strFileFolder
            ' is "T".
            mnuSubExport.Enabled = False
            mnuNewCabFol.Enabled = False
            mnuCheckin.Enabled = False
            mnuCheckout.Enabled = False
            mnuUndoCheckout.Enabled = False
            mnuImportDocs.Enabled = False
            mnuScanDocs.Enabled = False
            mnuRouteDocs.Enabled = False
            mnuCreateLink.Enabled = False
            popFlag.Enabled = False
            popEmailWith.Enabled = False
            mnuSelectAll.Enabled = True
            mnuProperties.Enabled = False
            mnuBtmPnl.Enabled = False
            mnuVersionHistory.Enabled = False

            tbtnNew.Enabled = False
            tbtnImport.Enabled = False
            tbtnScan.Enabled = False
            mnuCreateLink.Enabled = False
            tbtnPDFOptions.Enabled = False


            ' "T" turns off the arrange, right-panel and select-all items that the shared block
            ' would otherwise leave on.
            If strFileFolder = "T" Then
                mnuSubRightPanel.Enabled = False
                mnuSubArrangeIcon.Enabled = False
                mnuSelectAll.Enabled = False
            End If
            ' "S" enables thumbnails and save-search only when the selected tab already holds
            ' controls and blnSearchThread is set. And evaluates both operands, so the control
            ' count is read even when the flag is False.
            If Not objMain Is Nothing Then
                If Not objMain.tcmain.SelectedTabPage Is Nothing Then
                    If strFileFolder = "S" Then
                        If objMain.tcmain.SelectedTabPage.Controls.Count > 0 And blnSearchThread Then
                            tbtnthumbnails.Enabled = True
                            mnuThumbnails.Enabled = True
                        End If
                        ' Once blnSaveSearch is set, save-search stays disabled regardless of the
                        ' tab contents.
                        If blnSaveSearch = True Then
                            tbtnSaveSearch.Enabled = False
                        Else
                            If objMain.tcmain.SelectedTabPage.Controls.Count > 0 And blnSearchThread Then
                                tbtnSaveSearch.Enabled = True
                            Else
                                tbtnSaveSearch.Enabled = False
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Every failure is logged. The message box appears only when the global show_error
            ' switch is on.
            WriteLog(ex.ToString())
            If GalbeRio.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Updates menus and panels for watch-folder nodes. strNodeTag is the clicked node's tag,
    ''' ParentNodeTag is its parent's tag, and Strstring is handled only for code 2.
    ''' </summary>
    Public Sub MenuEnableDisableWatchFolder(ByVal Strstring As String, ByVal strNodeTag As String, ByVal Local_Sever As String, Optional ByVal ParentNodeTag As String = "")
        Try
            ' The bottom panel and info splitter are hidden for every node. The profile dock panel
            ' and right splitter are shown only for tags other than SW, DW and WF.
            If strNodeTag = "SW" Or strNodeTag = "DW" Or strNodeTag = "WF" Then
                PnlBottom.Visible = False
                spiltInfotab.Visible = False
                DockPanelProfile.Visible = False
                spiltright.Visible = False
            Else
                PnlBottom.Visible = False
                spiltInfotab.Visible = False
                DockPanelProfile.Visible = True
                spiltright.Visible = True
            End If
            ' Only the empty-space code is handled; any other numeric code skips straight to the
            ' shared settings.
            Select Case Strstring
                Case 2 'Empty space Right clicked
                    mnuBurnToCDDVD.Enabled = False
                    mnuSubExport.Enabled = False
                    mnuCut.Enabled = False
                    mnucopy.Enabled = False
                    mnuPaste.Enabled = False
                    mnuDelete.Enabled = False
                    tbtnCut.Enabled = False
                    tbtnCopy.Enabled = False
                    tbtnPaste.Enabled = False
                    tbtnDelete.Enabled = False
                    mnuRename.Enabled = False
                    tbtnSaveSearch.Enabled = False
                    tbtnPDFOptions.Enabled = False
                    mnuPrint.Enabled = True
            End Select

            mnuNewCabFol.Enabled = False
            mnuCheckin.Enabled = False
            mnuCheckout.Enabled = False
            mnuUndoCheckout.Enabled = False
            mnuImportDocs.Enabled = False
            mnuScanDocs.Enabled = False
            mnuRouteDocs.Enabled = False
            mnuCreateLink.Enabled = False
            popFlag.Enabled = False
            popEmailWith.Enabled = False
            mnuSelectAll.Enabled = True
            mnuProperties.Enabled = False
            ' This enabled state is provisional: the block at the end sets tbtnDelete again on
            ' every path.
            tbtnDelete.Enabled = True
            mnuBtmPnl.Enabled = False
            mnuVersionHistory.Enabled = False
            tbtnNew.Enabled = False
            tbtnImport.Enabled = False
            tbtnScan.Enabled = False
            mnuCreateLink.Enabled = False
            tbtnPDFOptions.Enabled = False
            tbtnthumbnails.Enabled = True
            mnuThumbnails.Enabled = True
            mnuSubRightPanel.Enabled = False
            mnuSubArrangeIcon.Enabled = False
            mnuSelectAll.Enabled = False

            ' Delete is refused for DW and WF nodes wherever they were clicked, and for SW nodes
            ' clicked in the tree. Because of the grid check below, SW is refused from the grid as
            ' well.
            If (blnClickOnGrid = False AndAlso strNodeTag = "SW") OrElse strNodeTag = "DW" OrElse strNodeTag = "WF" Then
                tbtnDelete.Enabled = False
                mnuDelete.Enabled = False
                Return
            Else
                ' A tree click on a child of SW or DW also refuses delete. For example, a node
                ' whose parent is DW gets delete disabled when clicked in the tree, but enabled
                ' when the same node is clicked in the grid.
                If blnClickOnGrid = False Then
                    If ParentNodeTag = "SW" Or ParentNodeTag = "DW" Then
                        tbtnDelete.Enabled = False
                        mnuDelete.Enabled = False
                        Return
                    End If
                End If
                ' Everything that reaches the Else, such as a grid click on an ordinary node, gets
                ' delete enabled on both the toolbar and the menu.
                If blnClickOnGrid = True And strNodeTag = "SW" Then
                    tbtnDelete.Enabled = False
                    mnuDelete.Enabled = False
                    Return
                Else
                    tbtnDelete.Enabled = True
                    mnuDelete.Enabled = True
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If GalbeRio.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Sets the tree pop-up menu from the node tag's first two characters: DV, DR or FD.
    ''' strOptional matters only for FD, where "1" locks cut and rename.
    ''' </summary>
    Public Sub MenuEnableDisableTree(ByVal Strstring As String, Optional ByVal strOptional As String = "0")
        Dim data As DataObject
        ' This runs before the Try, so a tag shorter than two characters, or Nothing, raises to
        ' the caller instead of being logged.
        Dim strTemp As String = Strstring.Substring(0, 2)

        Try
            ' A prefix other than the three below changes nothing, and the pop-up keeps its
            ' previous state.
            Select Case strTemp
                ' At the top level the "new" item is captioned as a cabinet, and only open-in-tab,
                ' new and refresh stay usable.
                Case "DV"
                    popOpenNewtabTree.Enabled = True
                    popNewCabFolTree.Caption = "New Cabinet"
                    popNewCabFolTree.Enabled = True
                    popBurnCDTree.Enabled = False
                    popImportDoscTree.Enabled = False
                    popScanDocsTree.Enabled = False
                    popEmailWith.Enabled = False
                    popSendtoFolder.Enabled = False
                    popSearchTree.Enabled = False
                    popCutTree.Enabled = False
                    popCopyTree.Enabled = False
                    popPasteTree.Enabled = False
                    popDeleteTree.Enabled = False
                    popRenameTree.Enabled = False
                    popRefreshTree.Enabled = True
                    popPropertiesTree.Enabled = False
                ' Most items are on and "new" creates a folder, but cut and copy are off at this
                ' level. Paste follows the shared cut-list/clipboard rule.
                Case "DR"
                    popOpenNewtabTree.Enabled = True
                    popNewCabFolTree.Caption = "New Folder"
                    popNewCabFolTree.Enabled = True
                    popBurnCDTree.Enabled = True
                    popImportDoscTree.Enabled = True
                    popScanDocsTree.Enabled = True
                    popEmailWith.Enabled = True
                    popSendtoFolder.Enabled = True
                    popSearchTree.Enabled = True
                    popCutTree.Enabled = False
                    popCopyTree.Enabled = False
                    popDeleteTree.Enabled = True
                    popRenameTree.Enabled = True
                    popRefreshTree.Enabled = True
                    popPropertiesTree.Enabled = True
                    ' Same paste rule as the list menu: internal cut/copy entries first, then file
                    ' paths on the system clipboard.
                    If Not arrCutCopyList Is Nothing Then
                        If arrCutCopyList.Count > 0 Then
                            popPasteTree.Enabled = True
                        Else
                            data = New DataObject()
                            data = Clipboard.GetDataObject
                            If data.GetDataPresent(DataFormats.FileDrop) Then
                                popPasteTree.Enabled = True
                            Else
                                popPasteTree.Enabled = False
                            End If
                        End If
                    Else
                        data = New DataObject()
                        data = Clipboard.GetDataObject
                        If data.GetDataPresent(DataFormats.FileDrop) Then
                            popPasteTree.Enabled = True
                        Else
                            popPasteTree.Enabled = False
                        End If
                    End If
                ' Like DR, except that copy is enabled, and cut and rename depend on strOptional.
                Case "FD"
                    popOpenNewtabTree.Enabled = True
                    popNewCabFolTree.Caption = "New Folder"
                    popNewCabFolTree.Enabled = True
                    popBurnCDTree.Enabled = True
                    popImportDoscTree.Enabled = True
                    popScanDocsTree.Enabled = True
                    popEmailWith.Enabled = True
                    popSendtoFolder.Enabled = True
                    popSearchTree.Enabled = True
                    popCopyTree.Enabled = True
                    popDeleteTree.Enabled = True
                    popRefreshTree.Enabled = True
                    popPropertiesTree.Enabled = True
                    ' The text is compared numerically: "0" enables cut and rename, "1" disables
                    ' them, and any other number leaves both unchanged.
                    If strOptional = 0 Then
                        popCutTree.Enabled = True
                        popRenameTree.Enabled = True
                    ElseIf strOptional = 1 Then
                        popCutTree.Enabled = False
                        popRenameTree.Enabled = False
                    End If

                    If Not arrCutCopyList Is Nothing Then
                        If arrCutCopyList.Count > 0 Then
                            popPasteTree.Enabled = True
                        Else
                            data = New DataObject()
                            data = Clipboard.GetDataObject
                            If data.GetDataPresent(DataFormats.FileDrop) Then
                                popPasteTree.Enabled = True
                            Else
                                popPasteTree.Enabled = False
                            End If
                        End If
                    Else
                        data = New DataObject()
                        data = Clipboard.GetDataObject
                        If data.GetDataPresent(DataFormats.FileDrop) Then
                            popPasteTree.Enabled = True
                        Else
                            popPasteTree.Enabled = False
                        End If

                    End If

            End Select
        Catch ex As Exception
            WriteLog(ex.ToString())
            If GalbeRio.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
#End Region

End Class
End Namespace
