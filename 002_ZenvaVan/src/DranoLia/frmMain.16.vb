' Builds the file grid's right-click popup menu for the current selection. A two-letter type code
' picks one of four layouts, and each popup item is then shown, hidden, enabled or disabled. The
' other arguments adjust that layout: whether one or many rows are selected, a numeric state that
' picks the check-in, check-out and undo items, a link flag, the file extension and a version
' flag. Paste is allowed when the shared arrCutCopyList holds entries or when the clipboard
' carries dropped files. Each call writes straight to the form's popup items, so a setting stays
' in force until a later call changes it.
Imports FirebirdSql.Data.FirebirdClient
Imports Microsoft.Win32
Imports System
Imports DevExpress
Imports DevExpress.Utils
Imports DevExpress.Data
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid.Views.Layout
Imports DranoLia.MainModule
Imports System.Data.SqlClient

Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Strstring is read only for its first two characters. Multiple is "S" for one selected row or
    ''' "M" for several. strOptional and Strlink are strings that are compared with whole numbers,
    ''' so VB converts them to numbers first. strExtension is needed in the "FL" case. strVer set to
    ''' "V" hides most file actions. An unknown two-letter code matches no Case, so every item keeps
    ''' the state it had after the previous call.
    ''' </summary>
    Public Sub MenuEnableDisableGrid(ByVal Strstring As String, Optional ByVal Multiple As String = "S" _
                                      , Optional ByVal strOptional As String = "0" _
                                    , Optional ByVal Strlink As String = "0" _
                                          , Optional ByVal strExtension As String = Nothing, Optional ByVal strVer As String = "N")
        Dim Str As String
        ' This line runs before the Try block. A Strstring shorter than two characters, or
        ' Nothing, throws here and the exception goes to the caller without being logged.
        Str = Strstring.Substring(0, 2)
        Try
            Select Case Str
                ' For "DR", the same items are set for single and multi selections, and cut, copy,
                ' check-in and check-out stay hidden. A Multiple value other than "S" or "M" runs
                ' neither branch below, so paste and rename keep their earlier state.
                Case "DR"
                    popViewGrid.Caption = "&Open"
                    popViewGrid.Visibility = BarItemVisibility.Always
                    popOpenWithGrid.Visibility = BarItemVisibility.Never
                    popOpenNewTabGrid.Visibility = BarItemVisibility.Always
                    popCheckInGrid.Visibility = BarItemVisibility.Never
                    popCheckOutGrid.Visibility = BarItemVisibility.Never
                    popUndoCheckOutGrid.Visibility = BarItemVisibility.Never
                    popCreateLinkGrid.Visibility = BarItemVisibility.Never
                    popBurnCDGrid.Visibility = BarItemVisibility.Always
                    popExportToGrid.Visibility = BarItemVisibility.Always
                    popFolder.Visibility = BarItemVisibility.Always
                    popEmailasAttchment.Enabled = False
                    popSearchGrid.Visibility = BarItemVisibility.Always
                    popCutGrid.Visibility = BarItemVisibility.Never
                    popCopyGrid.Visibility = BarItemVisibility.Never
                    popDeleteGrid.Visibility = BarItemVisibility.Always
                    popAudittrailGrid.Visibility = BarItemVisibility.Never
                    popVersionGrid.Visibility = BarItemVisibility.Never
                    popPropertiesGrid.Visibility = BarItemVisibility.Always
                    poppdf.Visibility = BarItemVisibility.Never
                    popScanToFileGrid.Visibility = BarItemVisibility.Never
                    If Multiple = "S" Then
                        popImportDocsGrid.Visibility = BarItemVisibility.Always
                        popScanDocsGrid.Visibility = BarItemVisibility.Always
                        popRenameGrid.Visibility = BarItemVisibility.Always
                        popSearchGrid.Visibility = BarItemVisibility.Always
                        ' Items cut or copied inside the application take priority. The clipboard
                        ' is checked only when that list is empty or Nothing.
                        If Not arrCutCopyList Is Nothing AndAlso arrCutCopyList.Count > 0 Then
                            popPasteGrid.Enabled = True
                        Else
                            ' Paste is enabled when the clipboard holds a file drop, meaning files
                            ' copied from outside the grid. The new DataObject is replaced right
                            ' away by whatever the clipboard returns, and that result may be
                            ' Nothing, which is why the next line checks for it.
                            Dim DataO = New System.Windows.Forms.DataObject()
                            DataO = CType(Clipboard.GetDataObject(), System.Windows.Forms.DataObject)
                            If DataO IsNot Nothing AndAlso DataO.GetDataPresent(System.Windows.Forms.DataFormats.FileDrop) Then
                                popPasteGrid.Enabled = True
                            Else
                                popPasteGrid.Enabled = False
                            End If
                        End If

                    ElseIf Multiple = "M" Then
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popOpenNewTabGrid.Visibility = BarItemVisibility.Never
                        popViewGrid.Visibility = BarItemVisibility.Never
                        popImportDocsGrid.Visibility = BarItemVisibility.Never
                        popScanDocsGrid.Visibility = BarItemVisibility.Never
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popSearchGrid.Visibility = BarItemVisibility.Never
                        popPasteGrid.Enabled = False
                        mnuRename.Enabled = False
                    End If

                ' For "FD", the Open item is hidden when the selected tab's Tag is "<Search>", so
                ' Open does not appear on search-result tabs.
                Case "FD"
                    popViewGrid.Caption = "&Open"
                    If tcMain.SelectedTabPage.Tag = "<Search>" Then
                        popViewGrid.Visibility = BarItemVisibility.Never
                    Else
                        popViewGrid.Visibility = BarItemVisibility.Always
                    End If

                    popOpenWithGrid.Visibility = BarItemVisibility.Never
                    popOpenNewTabGrid.Visibility = BarItemVisibility.Always
                    poppdf.Visibility = BarItemVisibility.Never
                    popScanToFileGrid.Visibility = BarItemVisibility.Never
                    ' strOptional is converted to a number here. A non-numeric string throws and
                    ' is handled by the Catch. Values 0 to 4 choose the check-in, check-out and
                    ' undo items. Value 0 shows only check-out and allows rename. Values 1 and 3
                    ' show check-in and undo. Values 2 and 4 show only undo. Any other number
                    ' leaves these four items as the previous call set them.
                    If strOptional = 0 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Always
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Never
                        popRenameGrid.Visibility = BarItemVisibility.Always
                    ElseIf strOptional = 1 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popRenameGrid.Visibility = BarItemVisibility.Never
                    ElseIf strOptional = 2 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popRenameGrid.Visibility = BarItemVisibility.Never
                    ElseIf strOptional = 3 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popRenameGrid.Visibility = BarItemVisibility.Never
                    ElseIf strOptional = 4 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popRenameGrid.Visibility = BarItemVisibility.Never
                    End If
                    ' These items are set the same way for every strOptional value, so their order
                    ' relative to the state block above does not matter.
                    popCutGrid.Visibility = BarItemVisibility.Always
                    popImportDocsGrid.Visibility = BarItemVisibility.Always
                    popScanDocsGrid.Visibility = BarItemVisibility.Always
                    popCreateLinkGrid.Visibility = BarItemVisibility.Never
                    popBurnCDGrid.Visibility = BarItemVisibility.Always
                    popExportToGrid.Visibility = BarItemVisibility.Always
                    popFolder.Visibility = BarItemVisibility.Always
                    popEmailasAttchment.Enabled = False
                    popSearchGrid.Visibility = BarItemVisibility.Always
                    popCopyGrid.Visibility = BarItemVisibility.Always
                    popDeleteGrid.Visibility = BarItemVisibility.Always
                    popAudittrailGrid.Visibility = BarItemVisibility.Never
                    popVersionGrid.Visibility = BarItemVisibility.Never
                    popPropertiesGrid.Visibility = BarItemVisibility.Always
                    ' Unlike "DR" and "FL", any Multiple value other than "S" falls into the Else
                    ' branch here and is handled as a multi selection.
                    If Multiple = "S" Then
                        popSearchGrid.Visibility = BarItemVisibility.Always
                        If Not arrCutCopyList Is Nothing AndAlso arrCutCopyList.Count > 0 Then
                            popPasteGrid.Enabled = True
                        Else
                            Dim DataO = New System.Windows.Forms.DataObject()
                            DataO = CType(Clipboard.GetDataObject(), System.Windows.Forms.DataObject)
                            If DataO IsNot Nothing AndAlso DataO.GetDataPresent(System.Windows.Forms.DataFormats.FileDrop) Then
                                popPasteGrid.Enabled = True
                            Else
                                popPasteGrid.Enabled = False
                            End If
                        End If
                    Else
                        ' With several rows selected, Search, Rename, Open in new tab and Open are
                        ' hidden, which overrides the values set earlier in this case. For
                        ' example, Open is hidden here even on a tab that is not a search tab.
                        popSearchGrid.Visibility = BarItemVisibility.Never
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popOpenNewTabGrid.Visibility = BarItemVisibility.Never
                        popViewGrid.Visibility = BarItemVisibility.Never
                        popPasteGrid.Enabled = False
                        mnuRename.Enabled = False
                    End If

                ' The "FL" case sets its items in layers, and each later block can override an
                ' earlier one. The order is: the strOptional state, then the selection count and
                ' link flag, then the extension filters, and finally the version flag.
                Case "FL"


                    ' The same popup item is captioned View here but Open for the "DR" and "FD"
                    ' codes.
                    popViewGrid.Caption = "&View"
                    popViewGrid.Visibility = BarItemVisibility.Always
                    popOpenWithGrid.Visibility = BarItemVisibility.Always
                    popOpenNewTabGrid.Visibility = BarItemVisibility.Never
                    popSearchGrid.Visibility = BarItemVisibility.Never
                    ' Only state 0 can show rename, PDF and scan-to-file. Every other listed state
                    ' hides them. An strOptional outside 0 to 4 leaves all six items in this block
                    ' as they were before.
                    If strOptional = 0 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Always
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Never
                        ' strExtension must not be Nothing in the "FL" case. ToUpper would throw,
                        ' the Catch would run, and the popup would be left only partly updated.
                        If strExtension.ToUpper = ".LNK" Then
                            popRenameGrid.Visibility = BarItemVisibility.Never
                        Else
                            popRenameGrid.Visibility = BarItemVisibility.Always
                        End If
                        ' These two items are provisional. The extension checks further down can
                        ' still hide them, and the multi-selection and version blocks can too.
                        poppdf.Visibility = BarItemVisibility.Always
                        popScanToFileGrid.Visibility = BarItemVisibility.Always
                    ElseIf strOptional = 1 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        poppdf.Visibility = BarItemVisibility.Never
                        popScanToFileGrid.Visibility = BarItemVisibility.Never
                    ElseIf strOptional = 2 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        poppdf.Visibility = BarItemVisibility.Never
                        popScanToFileGrid.Visibility = BarItemVisibility.Never
                    ElseIf strOptional = 3 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        poppdf.Visibility = BarItemVisibility.Never
                        popScanToFileGrid.Visibility = BarItemVisibility.Never
                    ElseIf strOptional = 4 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        poppdf.Visibility = BarItemVisibility.Never
                        popScanToFileGrid.Visibility = BarItemVisibility.Never
                    End If
                    popCutGrid.Visibility = BarItemVisibility.Always
                    popImportDocsGrid.Visibility = BarItemVisibility.Never
                    popScanDocsGrid.Visibility = BarItemVisibility.Never
                    popBurnCDGrid.Visibility = BarItemVisibility.Always
                    popExportToGrid.Visibility = BarItemVisibility.Always
                    popFolder.Visibility = BarItemVisibility.Always
                    popEmailasAttchment.Enabled = True
                    popPasteGrid.Enabled = False
                    popSearchGrid.Visibility = BarItemVisibility.Never
                    popCopyGrid.Visibility = BarItemVisibility.Always
                    popDeleteGrid.Visibility = BarItemVisibility.Always
                    popPropertiesGrid.Visibility = BarItemVisibility.Always
                    ' For a single row, Strlink is converted to a number. The value 1 hides
                    ' create-link, audit trail and version, and it also hides burn CD and export,
                    ' which were shown a few lines above. Any other number shows the first three
                    ' of those items.
                    If Multiple = "S" Then
                        If Strlink = 1 Then
                            popCreateLinkGrid.Visibility = BarItemVisibility.Never
                            popAudittrailGrid.Visibility = BarItemVisibility.Never
                            popVersionGrid.Visibility = BarItemVisibility.Never
                            popBurnCDGrid.Visibility = BarItemVisibility.Never
                            popExportToGrid.Visibility = BarItemVisibility.Never
                        Else
                            popCreateLinkGrid.Visibility = BarItemVisibility.Always
                            popAudittrailGrid.Visibility = BarItemVisibility.Always
                            popVersionGrid.Visibility = BarItemVisibility.Always
                        End If

                    ElseIf Multiple = "M" Then
                        ' Multi selection hides PDF and scan-to-file whatever state was chosen
                        ' above. Like the "DR" case, a Multiple value other than "S" or "M" runs
                        ' neither branch.
                        popCreateLinkGrid.Visibility = BarItemVisibility.Never
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popAudittrailGrid.Visibility = BarItemVisibility.Never
                        popVersionGrid.Visibility = BarItemVisibility.Never
                        poppdf.Visibility = BarItemVisibility.Never
                        popScanToFileGrid.Visibility = BarItemVisibility.Never
                        mnuRename.Enabled = False
                    End If
                    ' The empty Then branch keeps whatever PDF visibility the earlier blocks set,
                    ' but only for ".pdf" files. Every other extension hides the item. The
                    ' comparison ignores case because of ToUpper.
                    If strExtension.ToUpper = ".PDF" Then
                    Else
                        poppdf.Visibility = BarItemVisibility.Never
                    End If
                    If strExtension.ToUpper <> ".PDF" AndAlso strExtension.ToUpper <> ".TIFF" AndAlso strExtension.ToUpper <> ".TIF" Then
                        popScanToFileGrid.Visibility = BarItemVisibility.Never
                    End If
                    ' The "V" flag runs last, so it overrides everything set earlier in this case.
                    ' Only View, Open with, Folder, Copy, Delete and email as attachment can stay
                    ' available. Properties is hidden here even though it was shown above.
                    If strVer = "V" Then
                        popOpenNewTabGrid.Visibility = BarItemVisibility.Never
                        popSearchGrid.Visibility = BarItemVisibility.Never
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        poppdf.Visibility = BarItemVisibility.Never
                        popScanToFileGrid.Visibility = BarItemVisibility.Never
                        popCutGrid.Visibility = BarItemVisibility.Never
                        popImportDocsGrid.Visibility = BarItemVisibility.Never
                        popScanDocsGrid.Visibility = BarItemVisibility.Never
                        popBurnCDGrid.Visibility = BarItemVisibility.Never
                        popExportToGrid.Visibility = BarItemVisibility.Never
                        popPasteGrid.Enabled = False
                        popSearchGrid.Visibility = BarItemVisibility.Never
                        popCopyGrid.Visibility = BarItemVisibility.Always
                        popDeleteGrid.Visibility = BarItemVisibility.Always
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Never
                        popPropertiesGrid.Visibility = BarItemVisibility.Never
                        popCreateLinkGrid.Visibility = BarItemVisibility.Never
                        popAudittrailGrid.Visibility = BarItemVisibility.Never
                        popVersionGrid.Visibility = BarItemVisibility.Never
                        popBurnCDGrid.Visibility = BarItemVisibility.Never

                    End If

                ' For "MF", the check-in, check-out and undo items are first set to state 0. As a
                ' result, an strOptional outside 0 to 4 ends with check-out shown, whereas "FD"
                ' and "FL" keep the previous state in that situation.
                Case "MF"
                    popViewGrid.Caption = "&View"
                    popViewGrid.Visibility = BarItemVisibility.Never
                    popOpenWithGrid.Visibility = BarItemVisibility.Never
                    popOpenNewTabGrid.Visibility = BarItemVisibility.Never
                    popCheckInGrid.Visibility = BarItemVisibility.Never
                    popCheckOutGrid.Visibility = BarItemVisibility.Always
                    popUndoCheckOutGrid.Visibility = BarItemVisibility.Never
                    If strOptional = 0 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Always
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Never
                    ElseIf strOptional = 1 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                    ElseIf strOptional = 2 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                    ElseIf strOptional = 3 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                    ElseIf strOptional = 4 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                    End If
                    ' Multiple, Strlink, strExtension and strVer are not read for "MF". The rest
                    ' of the popup is fixed: rename, paste, open and search are always off or
                    ' hidden.
                    popCutGrid.Visibility = BarItemVisibility.Always
                    popImportDocsGrid.Visibility = BarItemVisibility.Never
                    popScanDocsGrid.Visibility = BarItemVisibility.Never
                    popCreateLinkGrid.Visibility = BarItemVisibility.Never
                    popBurnCDGrid.Visibility = BarItemVisibility.Always
                    popExportToGrid.Visibility = BarItemVisibility.Always
                    popFolder.Visibility = BarItemVisibility.Always
                    popEmailasAttchment.Enabled = False
                    popSearchGrid.Visibility = BarItemVisibility.Never
                    popCopyGrid.Visibility = BarItemVisibility.Always
                    popDeleteGrid.Visibility = BarItemVisibility.Always
                    popRenameGrid.Visibility = BarItemVisibility.Never
                    popAudittrailGrid.Visibility = BarItemVisibility.Never
                    popVersionGrid.Visibility = BarItemVisibility.Never
                    popPropertiesGrid.Visibility = BarItemVisibility.Always
                    poppdf.Visibility = BarItemVisibility.Never
                    popScanToFileGrid.Visibility = BarItemVisibility.Never
                    popPasteGrid.Enabled = False
                    mnuRename.Enabled = False
            End Select
        Catch ex As Exception
            ' Any failure after the two-letter code is read ends up here. The message goes to
            ' WriteLog and is shown to the user only when Show_Error is True. Items set before the
            ' failing line keep their new values.
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub



End Class
End Namespace
