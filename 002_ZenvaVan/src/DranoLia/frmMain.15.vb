' Sets which main-window menu items, toolbar buttons and tree pop-up items are enabled, based on
' what is selected. LCMenuEnableDisable handles the right-panel commands. It uses a numeric state
' code, a target-kind code ("E", "FD", "FL", "S", "T") and shared form flags such as blnthumbnail,
' blnClickOnGrid, blnSearchThread and blnSaveSearch. MenuEnableDisableTree handles the tree pop-up
' menu from a two-letter node prefix. Both decide paste availability the same way, from the shared
' arrCutCopyList or a file-drop list on the clipboard, and both log any exception through
' WriteLog, showing it only when Show_Error is set.
#Region " Imports "

Imports System
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports CDIntfEx
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Tile
Imports DevExpress.XtraGrid.Views.Base.ViewInfo
Imports DevExpress.XtraGrid.Views.Tile.ViewInfo
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.StyleFormatConditions
Imports DevExpress.XtraTreeList.ViewInfo
Imports System.ComponentModel
Imports System.Threading.Thread
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors.Controls
Imports Cmarco.Data.ConnectionString
Imports DevelopDotNet.Compression
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraPrinting
Imports System.IO
Imports DevExpress.XtraTab
Imports DevExpress.XtraTab.ViewInfo
Imports DranoLia.Legalprompt
Imports System.Security
Imports System.Security.Cryptography


#End Region


Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm
#Region " Windows Form Designer generated code "

#End Region


    ''' <summary>
    ''' Enable/Disable Menu And Toolstrip Buttons In Right Panel  Namespace 'DranoLia
    ''' </summary>
    ''' <param name="Strstring"></param>
    ''' <param name="strFileFolder"></param>  'E' Empty Grid 'FD' Folder 'FL' File 'S' Search Result 'T' Tree Control
    ''' <remarks></remarks>
    Public Sub LCMenuEnableDisable(ByVal Strstring As String, Optional ByVal strFileFolder As String = "E", Optional ByVal Multiple As String = "S")
        ' The handler covers the whole method, so a failure part-way leaves some items already
        ' changed and the rest as they were before the call.
        Try

            ' Only the values 2, 4 and 5 pick a block; any other value skips straight to the
            ' settings after End Select, which every call applies.
            Select Case Strstring
                ' State 2 turns off nearly every editing and export command but leaves Print on.
                Case 2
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
                    mnuCustomizeFields.Enabled = False
                    mnuThumbnails.Enabled = False

                ' State 4 allows no cut, copy, delete, burn or export, but paste, refresh,
                ' thumbnails and print stay available.
                Case 4
                    mnuCut.Enabled = False
                    mnucopy.Enabled = False
                    mnuDelete.Enabled = False
                    tbtnCut.Enabled = False
                    tbtnCopy.Enabled = False
                    tbtnDelete.Enabled = False
                    mnuBurnToCDDVD.Enabled = False
                    mnuSubExport.Enabled = False
                    ' Paste is offered when the form's own cut/copy list holds entries; only when
                    ' that list is empty or missing is the clipboard checked.
                    If Not (arrCutCopyList Is Nothing) AndAlso arrCutCopyList.Count > 0 Then
                        tbtnPaste.Enabled = True
                        mnuPaste.Enabled = True
                    Else
                        ' The new DataObject is replaced at once by the clipboard contents, and
                        ' paste is enabled only if they carry a FileDrop list.
                        Dim iData As New DataObject
                        iData = Clipboard.GetDataObject
                        If iData IsNot Nothing AndAlso iData.GetDataPresent(DataFormats.FileDrop) Then
                            tbtnPaste.Enabled = True
                            mnuPaste.Enabled = True
                        Else
                            tbtnPaste.Enabled = False
                            mnuPaste.Enabled = False
                        End If
                    End If
                    mnuRename.Enabled = False
                    mnuPrint.Enabled = True
                    ' Image preview is unavailable while thumbnail mode is on, and available
                    ' otherwise.
                    If blnthumbnail Then
                        mnuImagePreview.Enabled = False

                    Else
                        mnuImagePreview.Enabled = True
                    End If
                    mnuRefresh.Enabled = True
                    mnuCustomizeFields.Enabled = False
                    mnuThumbnails.Enabled = True
                    tbtnthumbnails.Enabled = True
                    ' Open-in-new-tab is forced off when the grid was not clicked. With a click
                    ' and exactly one selected row it is turned on; with more rows it keeps its
                    ' previous state.
                    If Not blnClickOnGrid Then
                        mnuOpenNewTab.Enabled = False
                    Else
                        ' Opening a new tab needs a single target, so a multi-row selection never
                        ' enables it here.
                        If gvActiveView.SelectedRowsCount = 1 Then
                            mnuOpenNewTab.Enabled = True
                        End If
                    End If
                ' State 5 enables cut, copy, delete and burn. Export, email and open-new-tab then
                ' depend on whether the target is a folder or a file.
                Case 5
                    mnuCut.Enabled = True
                    mnucopy.Enabled = True
                    mnuDelete.Enabled = True
                    tbtnCut.Enabled = True
                    tbtnCopy.Enabled = True
                    tbtnDelete.Enabled = True
                    mnuBurnToCDDVD.Enabled = True
                    If Not (arrCutCopyList Is Nothing) AndAlso arrCutCopyList.Count > 0 Then
                        tbtnPaste.Enabled = True
                        mnuPaste.Enabled = True
                    Else
                        Dim iData As New DataObject
                        iData = Clipboard.GetDataObject
                        If iData IsNot Nothing AndAlso iData.GetDataPresent(DataFormats.FileDrop) Then
                            tbtnPaste.Enabled = True
                            mnuPaste.Enabled = True
                        Else
                            tbtnPaste.Enabled = False
                            mnuPaste.Enabled = False
                        End If
                    End If
                    ' For "FD", export stays off and open-new-tab follows the same single-row grid
                    ' rule as state 4. Example: state 5, "FL" gives export and email on, with
                    ' folder and open-new-tab off.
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
                        ' Any other target code leaves export, email, folder and open-new-tab as
                        ' they were.
                        mnuSubExport.Enabled = True
                        mnuEmail.Enabled = True
                        mnuFolder.Enabled = False
                        mnuOpenNewTab.Enabled = False
                    End If
                    mnuRename.Enabled = False
                    mnuPrint.Enabled = True
                    If blnthumbnail Then
                        mnuImagePreview.Enabled = False

                    Else
                        mnuImagePreview.Enabled = True
                    End If
                    mnuRefresh.Enabled = True
                    mnuCustomizeFields.Enabled = False
                    mnuThumbnails.Enabled = True
                    tbtnthumbnails.Enabled = True
            End Select
            ' These settings run after every case, so new cabinet, check-in/out, import, scan,
            ' properties and version history are off whatever state was passed.
            mnuNewCabFol.Enabled = False
            mnuCheckin.Enabled = False
            mnuCheckout.Enabled = False
            mnuUndoCheckout.Enabled = False
            mnuImportDocs.Enabled = False
            mnuScanDocs.Enabled = False
            mnuCreateLink.Enabled = False
            mnuSelectAll.Enabled = True
            mnuProperties.Enabled = False
            mnuVersionHistory.Enabled = False
            tbtnNew.Enabled = False
            tbtnImport.Enabled = False
            tbtnScan.Enabled = False
            mnuCreateLink.Enabled = False
            ' A tree target overrides the case blocks, turning off image preview and refresh even
            ' where state 4 or 5 just enabled them.
            If strFileFolder = "T" Then
                mnuImagePreview.Enabled = False
                mnuSubRightPanel.Enabled = False
                mnuSubArrangeIcon.Enabled = False
                mnuSelectAll.Enabled = False
                mnuRefresh.Enabled = False
            End If
            ' The search-specific rules need the main form and a selected tab page; without
            ' either, they are skipped.
            If Not objMain Is Nothing Then
                If Not objMain.tcMain.SelectedTabPage Is Nothing Then
                    ' In search results, refresh is always off, because the grid holds a search
                    ' result rather than a folder listing.
                    If strFileFolder = "S" Then
                        mnuRefresh.Enabled = False
                        If objMain.tcMain.SelectedTabPage.Controls.Count > 0 Then
                            ' Thumbnails and Customize Fields end up enabled only when the tab has
                            ' controls and blnSearchThread is set; the False assignment is
                            ' overwritten two lines later.
                            If blnSearchThread = True Then
                                mnuCustomizeFields.Enabled = False
                                tbtnthumbnails.Enabled = True
                                mnuCustomizeFields.Enabled = True
                                mnuThumbnails.Enabled = True
                            End If
                        End If
                        ' Save Search is off once blnSaveSearch is set, and otherwise needs both a
                        ' populated tab and blnSearchThread.
                        If blnSaveSearch Then
                            tbtnSaveSearch.Enabled = False
                        Else
                            If objMain.tcMain.SelectedTabPage.Controls.Count > 0 AndAlso blnSearchThread Then
                                tbtnSaveSearch.Enabled = True
                            Else
                                tbtnSaveSearch.Enabled = False
                            End If
                        End If


                    End If

                End If
            End If
        Catch ex As Exception
            ' The full exception text goes to the log every time; the message box appears only
            ' when Show_Error is True.
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Enable/Disable Menu And Toolstrip Buttons In Left Panel Tree ControlNamespace 'DranoLia
    ''' </summary>
    ''' <param name="Strstring"></param> 'DV' For Vault  'DR' For Drawer  'FD' Folder
    ''' <param name="strOptional"></param>  '0' for Not Null Records '1' for null Records 
    ''' <remarks></remarks>
    Public Sub MenuEnableDisableTree(ByVal Strstring As String, Optional ByVal strOptional As String = "0")

        ' The node kind is the first two characters, so "DR15" selects the drawer case. This runs
        ' before the Try, so a null or one-character value throws to the caller instead of being
        ' logged.
        Dim strValidItem As String = Strstring.Substring(0, 2)
        Try
            ' Prefixes other than "DV", "DR" and "FD" match no case and leave every pop-up item
            ' unchanged.
            Select Case strValidItem

                ' A vault node only allows opening, creating a cabinet and refreshing; the shared
                ' create item is relabelled "New Cabinet".
                Case "DV"
                    popOpenNewtabTree.Enabled = True
                    popNewCabFolTree.Caption = "New Cabinet"
                    popNewCabFolTree.Enabled = True
                    popBurnCDTree.Enabled = False
                    popImportDoscTree.Enabled = False
                    popScanDocsTree.Enabled = False
                    popExportTo.Enabled = False
                    popSendtoFolder.Enabled = False
                    popEmail.Enabled = False
                    popSearchTree.Enabled = False
                    popCutTree.Enabled = False
                    popCopyTree.Enabled = False
                    popPasteTree.Enabled = False
                    popDeleteTree.Enabled = False
                    popRenameTree.Enabled = False
                    popRefreshTree.Enabled = True
                    popPropertiesTree.Enabled = False
                ' A drawer node relabels the create item "New Folder" and allows import, scan,
                ' export and delete. Cut and copy stay off.
                Case "DR"
                    popOpenNewtabTree.Enabled = True
                    popNewCabFolTree.Caption = "New Folder"
                    popNewCabFolTree.Enabled = True
                    popBurnCDTree.Enabled = True
                    popImportDoscTree.Enabled = True
                    popScanDocsTree.Enabled = True
                    popExportTo.Enabled = True
                    popSendtoFolder.Enabled = True
                    popEmail.Enabled = False
                    popSearchTree.Enabled = True
                    popCutTree.Enabled = False
                    popCopyTree.Enabled = False
                    popDeleteTree.Enabled = True
                    popRenameTree.Enabled = True
                    popRefreshTree.Enabled = True
                    popPropertiesTree.Enabled = True
                    ' Tree paste follows the same rule as the right panel: the internal cut/copy
                    ' list first, then a FileDrop list on the clipboard.
                    If Not (arrCutCopyList Is Nothing) AndAlso arrCutCopyList.Count > 0 Then
                        popPasteTree.Enabled = True
                    Else
                        Dim iData As New DataObject
                        iData = Clipboard.GetDataObject
                        If iData IsNot Nothing AndAlso iData.GetDataPresent(DataFormats.FileDrop) Then
                            popPasteTree.Enabled = True
                        Else
                            popPasteTree.Enabled = False
                        End If
                    End If
                ' A folder node allows the drawer commands plus copy; cut and rename depend on
                ' strOptional.
                Case "FD"

                    popOpenNewtabTree.Enabled = True
                    popNewCabFolTree.Caption = "New Folder"
                    popNewCabFolTree.Enabled = True
                    popBurnCDTree.Enabled = True
                    popImportDoscTree.Enabled = True
                    popScanDocsTree.Enabled = True
                    popExportTo.Enabled = True
                    popSendtoFolder.Enabled = True
                    popEmail.Enabled = False
                    popSearchTree.Enabled = True
                    popCopyTree.Enabled = True
                    popDeleteTree.Enabled = True
                    popRefreshTree.Enabled = True
                    popPropertiesTree.Enabled = True
                    ' "0" enables cut and rename, and "1" disables them; any other numeric value
                    ' runs neither branch, so both keep their previous state.
                    If strOptional = 0 Then
                        popCutTree.Enabled = True
                        popRenameTree.Enabled = True
                    ElseIf strOptional = 1 Then
                        popCutTree.Enabled = False
                        popRenameTree.Enabled = False
                    End If
                    ' Folder paste uses the same two checks as the drawer case, so pasting into a
                    ' folder depends on identical conditions.
                    If Not (arrCutCopyList Is Nothing) AndAlso arrCutCopyList.Count > 0 Then
                        popPasteTree.Enabled = True
                    Else
                        Dim iData As New DataObject
                        iData = Clipboard.GetDataObject
                        If iData IsNot Nothing AndAlso iData.GetDataPresent(DataFormats.FileDrop) Then
                            popPasteTree.Enabled = True
                        Else
                            popPasteTree.Enabled = False
                        End If
                    End If
            End Select
        Catch ex As Exception
            ' Failures here are logged like those of LCMenuEnableDisable, with the dialog again
            ' controlled by Show_Error.
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

End Class
End Namespace
