Imports System
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Drawing.Printing
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Menu
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Sets the grid's right-click menu for the selected item before it opens. The first two
    ''' characters of Strstring pick the item kind: "DR", "FD", "FL", "MF" or "WF". Any other prefix
    ''' leaves every item as it was. Multiple is "S" or "M" and strOptional is a lock state from "0"
    ''' to "4". Strlink is "1" for a link, strVer is "V" for a version row or "X" in a workflow, and
    ''' strMode picks the opening mode. Each case sets only the items it names, so the rest keep
    ''' whatever the previous call left on them.
    ''' </summary>
    Sub MenuEnableDisableGrid(ByVal Strstring As String, Optional ByVal Multiple As String = "S", Optional ByVal strOptional As String = "0", Optional ByVal Strlink As String = "0", Optional ByVal strExtension As String = Nothing, Optional ByVal strVer As String = "N", Optional ByVal strMode As String = "E")
        ' Str keeps only the two-character prefix, so any text after it in Strstring has no effect
        ' on which case runs. For example, "FL" followed by more characters is treated exactly
        ' like "FL".
        Dim Str As String
        ' data and datavar only receive the clipboard contents in the drawer and folder
        ' single-selection branches. Each is read once for its file drop test and is not kept past
        ' this call.
        Dim data As DataObject
        Dim datavar As DataObject
        ' A Strstring shorter than two characters makes Substring throw here, outside the Try, so
        ' the exception reaches the caller instead of the log.
        Str = Strstring.Substring(0, 2)
        ' Anything inside this Try that throws stops the menu setup at that point. Examples are a
        ' non-numeric strOptional or Strlink, a strExtension of Nothing, or no selected tab. Items
        ' assigned before the failure already have their new state, and later ones keep their old
        ' one.
        Try

            Select Case Str
                ' For drawer entries, the lock state, link flag, extension, version flag and mode
                ' are not read, so only Multiple changes the result. popRelationGrid.Enabled is
                ' never set here. A drawer right-clicked after a multiple folder or file selection
                ' therefore keeps relations disabled.
                Case "DR"
                    popViewGrid.Caption = "&Open"
                    popViewGrid.Visibility = BarItemVisibility.Always
                    popOpenWithGrid.Visibility = BarItemVisibility.Never
                    popOpenNewTabGrid.Visibility = BarItemVisibility.Always
                    popCheckInGrid.Visibility = BarItemVisibility.Never
                    popCheckOutGrid.Visibility = BarItemVisibility.Never
                    popUndoCheckOutGrid.Visibility = BarItemVisibility.Never
                    popCreateLinkGrid.Visibility = BarItemVisibility.Never
                    popRouteDocument.Visibility = BarItemVisibility.Never
                    popBurnCDGrid.Visibility = BarItemVisibility.Always
                    popExportToGrid.Visibility = BarItemVisibility.Always
                    popFolder.Visibility = BarItemVisibility.Always
                    popEmailWith.Visibility = BarItemVisibility.Always
                    ' Every case except "WF" enables popFlag. "WF" hides popFlag instead and
                    ' leaves its Enabled state as it was.
                    popFlag.Enabled = True
                    ' E-mail is shown but disabled for drawers; only the "FL" case enables it.
                    popEmailWith.Enabled = False
                    popSearchGrid.Visibility = BarItemVisibility.Always
                    popCutGrid.Visibility = BarItemVisibility.Never
                    popCopyGrid.Visibility = BarItemVisibility.Never
                    ' Paste is shown for a drawer. Whether it is enabled is decided only in the
                    ' single-selection branch below, or it is switched off for several drawers.
                    popPasteGrid.Visibility = BarItemVisibility.Always
                    popDeleteGrid.Visibility = BarItemVisibility.Always
                    popAudittrailGrid.Visibility = BarItemVisibility.Always
                    popVersionGrid.Visibility = BarItemVisibility.Never
                    popPropertiesGrid.Visibility = BarItemVisibility.Always
                    poppdf.Visibility = BarItemVisibility.Never
                    popScantofilegrid.Visibility = BarItemVisibility.Never
                    popgridOpenFileLoc.Visibility = BarItemVisibility.Never
                    mnuSubExport.Visibility = BarItemVisibility.Always
                    popFlag.Visibility = BarItemVisibility.Always
                    popRelationGrid.Visibility = BarItemVisibility.Always
                    mnuSubExport.Enabled = True

                    ' Only "S" and "M" are handled here; any other value leaves the
                    ' selection-dependent items untouched. Both branches end the method.
                    If Multiple = "S" Then
                        ' For one drawer, import, scan and search are offered. The file case
                        ' always hides these three items.
                        popImportDocsGrid.Visibility = BarItemVisibility.Always
                        popScanDocsGrid.Visibility = BarItemVisibility.Always
                        popRenameGrid.Visibility = BarItemVisibility.Always
                        popSearchGrid.Visibility = BarItemVisibility.Always
                        ' Paste is enabled as soon as the application's own cut or copy list has
                        ' entries. The Windows clipboard is only checked when that list is missing
                        ' or empty. The Exit Sub keeps the clipboard check below from turning
                        ' Paste off again.
                        If arrCutCopyList IsNot Nothing Then
                            ' The nested Ifs test for Nothing first and Count second, so Count is
                            ' never read on a missing list.
                            If arrCutCopyList.Count > 0 Then
                                popPasteGrid.Enabled = True
                                Exit Sub
                            End If
                        End If
                        ' The DataObject made here is replaced at once by the clipboard contents
                        ' on the next line, so only what the clipboard returns is tested.
                        data = New DataObject
                        data = Clipboard.GetDataObject
                        ' A file drop list on the clipboard, such as files copied in Windows
                        ' Explorer, also enables Paste.
                        If data.GetDataPresent(DataFormats.FileDrop) Then
                            popPasteGrid.Enabled = True
                        Else
                            popPasteGrid.Enabled = False
                        End If
                        ' Reaching this point means Paste follows the clipboard alone. With no cut
                        ' or copy entries and no file drop list, Paste stays visible but disabled.
                        Exit Sub
                    ElseIf Multiple = "M" Then
                        ' For several drawers, every item that acts on a single target is hidden:
                        ' open, open in new tab, import, scan, rename and search. Delete,
                        ' properties, export and the other items set above keep the state the
                        ' common block gave them.
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popOpenNewTabGrid.Visibility = BarItemVisibility.Never
                        popViewGrid.Visibility = BarItemVisibility.Never
                        popImportDocsGrid.Visibility = BarItemVisibility.Never
                        popScanDocsGrid.Visibility = BarItemVisibility.Never
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popSearchGrid.Visibility = BarItemVisibility.Never
                        popPasteGrid.Enabled = False
                        ' This method only ever sets mnuRename to disabled and never enables it.
                        mnuRename.Enabled = False
                        Exit Sub
                    End If
                Case "FD"
                    ' Folders combine the drawer's navigation items with the file lock states.
                    ' Check-in, check-out, undo, cut and rename follow strOptional, while
                    ' strExtension, Strlink, strVer and strMode are not read.
                    popViewGrid.Caption = "&Open"
                    ' Open is hidden when the grid sits in the search results tab, which is
                    ' recognised by the tab's Tag "<Search>".
                    If tcmain.SelectedTabPage.Tag = "<Search>" Then
                        popViewGrid.Visibility = BarItemVisibility.Never
                    Else
                        popViewGrid.Visibility = BarItemVisibility.Always
                    End If
                    popOpenWithGrid.Visibility = BarItemVisibility.Never
                    popOpenNewTabGrid.Visibility = BarItemVisibility.Always
                    poppdf.Visibility = BarItemVisibility.Never
                    popScantofilegrid.Visibility = BarItemVisibility.Never
                    popgridOpenFileLoc.Visibility = BarItemVisibility.Never
                    popFlag.Enabled = True

                    ' Cut is made visible before the lock check, which then only decides whether
                    ' it is enabled. For example, strOptional "0" leaves Cut usable, while "2"
                    ' leaves it shown but greyed out.
                    popCutGrid.Visibility = BarItemVisibility.Always
                    ' strOptional is a string compared with a number, so it is converted first.
                    ' Text that is not numeric throws and ends in the Catch below. A value outside
                    ' 0 to 4 leaves check-in, check-out, undo, cut and rename as the last call set
                    ' them. States 1 and 3 give the same menu, as do 2 and 4.
                    If strOptional = 0 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Always
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Never
                        popCutGrid.Enabled = True
                        popRenameGrid.Visibility = BarItemVisibility.Always
                    ElseIf strOptional = 1 Then 'lock
                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popCutGrid.Enabled = False
                        popRenameGrid.Visibility = BarItemVisibility.Never
                    ElseIf strOptional = 2 Then 'suspected locked
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popCutGrid.Enabled = False
                        popRenameGrid.Visibility = BarItemVisibility.Never
                    ElseIf strOptional = 3 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popCutGrid.Enabled = False
                        popRenameGrid.Visibility = BarItemVisibility.Never
                    ElseIf strOptional = 4 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popCutGrid.Enabled = False
                        popRenameGrid.Visibility = BarItemVisibility.Never
                    End If

                    ' Folders offer import and scan whatever their lock state, while link creation
                    ' and routing are never offered for them.
                    popImportDocsGrid.Visibility = BarItemVisibility.Always
                    popScanDocsGrid.Visibility = BarItemVisibility.Always
                    popCreateLinkGrid.Visibility = BarItemVisibility.Never
                    popRouteDocument.Visibility = BarItemVisibility.Never
                    popBurnCDGrid.Visibility = BarItemVisibility.Always
                    popExportToGrid.Visibility = BarItemVisibility.Always
                    popFolder.Visibility = BarItemVisibility.Always
                    ' As with drawers, e-mail ends up visible but disabled for a folder; its
                    ' visibility is set a few lines below.
                    popEmailWith.Enabled = False
                    popSearchGrid.Visibility = BarItemVisibility.Always
                    popCopyGrid.Visibility = BarItemVisibility.Always
                    popPasteGrid.Visibility = BarItemVisibility.Always
                    popDeleteGrid.Visibility = BarItemVisibility.Always
                    popAudittrailGrid.Visibility = BarItemVisibility.Always
                    popVersionGrid.Visibility = BarItemVisibility.Never

                    popPropertiesGrid.Visibility = BarItemVisibility.Always
                    mnuSubExport.Visibility = BarItemVisibility.Always
                    popFlag.Visibility = BarItemVisibility.Always
                    popRelationGrid.Visibility = BarItemVisibility.Always
                    popEmailWith.Visibility = BarItemVisibility.Always
                    ' Same paste rule as for drawers: the cut or copy list wins, then the
                    ' clipboard file drop list.
                    If Multiple = "S" Then
                        ' Relations are enabled only for a single folder. Any other Multiple value
                        ' reaches the Else below, which disables them.
                        popRelationGrid.Enabled = True
                        popSearchGrid.Visibility = BarItemVisibility.Always
                        If arrCutCopyList IsNot Nothing Then
                            If arrCutCopyList.Count > 0 Then
                                popPasteGrid.Enabled = True
                                Exit Sub
                            End If
                        End If
                        datavar = New DataObject
                        datavar = Clipboard.GetDataObject
                        If datavar.GetDataPresent(DataFormats.FileDrop) Then
                            popPasteGrid.Enabled = True
                        Else
                            popPasteGrid.Enabled = False
                        End If
                        Exit Sub
                    Else
                        popSearchGrid.Visibility = BarItemVisibility.Never
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popOpenNewTabGrid.Visibility = BarItemVisibility.Never
                        popViewGrid.Visibility = BarItemVisibility.Never
                        popImportDocsGrid.Visibility = BarItemVisibility.Never
                        popScanDocsGrid.Visibility = BarItemVisibility.Never
                        popScantofilegrid.Visibility = BarItemVisibility.Never
                        popPasteGrid.Enabled = False

                        mnuRename.Enabled = False
                        popRelationGrid.Enabled = False
                        Exit Sub
                    End If
                ' Of all the cases, only this one reads strExtension and Strlink. Each later block
                ' here overrides earlier ones, so their order decides the result.
                Case "FL"
                    ' Files use the "&View" caption, while drawers and folders use "&Open". The
                    ' ampersand marks the access key.
                    popViewGrid.Caption = "&View"
                    popViewGrid.Visibility = BarItemVisibility.Always
                    ' Open With is offered only in this case, and the multiple-selection branch
                    ' below removes it again.
                    popOpenWithGrid.Visibility = BarItemVisibility.Always
                    popOpenNewTabGrid.Visibility = BarItemVisibility.Never
                    popSearchGrid.Visibility = BarItemVisibility.Never
                    popCutGrid.Visibility = BarItemVisibility.Always
                    popFlag.Enabled = True

                    ' For an unlocked file, the routing, PDF and scan-to-file items are shown
                    ' here. The extension test further down can still hide the last two.
                    If strOptional = 0 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Always
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Never
                        popCutGrid.Enabled = True
                        ' strExtension must not be Nothing for a file, or ToUpper throws and the
                        ' Catch leaves every later item unchanged. Shortcut files (".lnk") cannot
                        ' be renamed.
                        If strExtension.ToUpper = ".LNK" Then
                            popRenameGrid.Visibility = BarItemVisibility.Never
                        Else
                            popRenameGrid.Visibility = BarItemVisibility.Always
                        End If

                        ' Routing is shown in every lock state. Later, only a link or a version
                        ' row hides it.
                        popRouteDocument.Visibility = BarItemVisibility.Always


                        poppdf.Visibility = BarItemVisibility.Always
                        popScantofilegrid.Visibility = BarItemVisibility.Always
                    ElseIf strOptional = 1 Then 'lock
                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popCutGrid.Enabled = False
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popRouteDocument.Visibility = BarItemVisibility.Always

                        poppdf.Visibility = BarItemVisibility.Never
                        popScantofilegrid.Visibility = BarItemVisibility.Never


                    ElseIf strOptional = 2 Then 'suspected locked
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popCutGrid.Enabled = False
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popRouteDocument.Visibility = BarItemVisibility.Always
                        poppdf.Visibility = BarItemVisibility.Never
                        popScantofilegrid.Visibility = BarItemVisibility.Never


                    ElseIf strOptional = 3 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popCutGrid.Enabled = False
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popRouteDocument.Visibility = BarItemVisibility.Always
                        poppdf.Visibility = BarItemVisibility.Never
                        popScantofilegrid.Visibility = BarItemVisibility.Never


                    ElseIf strOptional = 4 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popCutGrid.Enabled = False
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popRouteDocument.Visibility = BarItemVisibility.Always
                        poppdf.Visibility = BarItemVisibility.Never
                        popScantofilegrid.Visibility = BarItemVisibility.Never

                    End If
                    ' Files never offer import or scan, whatever the other arguments are.
                    popImportDocsGrid.Visibility = BarItemVisibility.Never
                    popScanDocsGrid.Visibility = BarItemVisibility.Never
                    popBurnCDGrid.Visibility = BarItemVisibility.Always
                    popExportToGrid.Visibility = BarItemVisibility.Always
                    popFolder.Visibility = BarItemVisibility.Always
                    popEmailWith.Enabled = True
                    ' Paste is disabled for files without looking at the cut or copy list or the
                    ' clipboard, unlike the drawer and folder cases.
                    popPasteGrid.Enabled = False
                    popSearchGrid.Visibility = BarItemVisibility.Never
                    popCopyGrid.Visibility = BarItemVisibility.Always
                    popPasteGrid.Visibility = BarItemVisibility.Always
                    popDeleteGrid.Visibility = BarItemVisibility.Always
                    popPropertiesGrid.Visibility = BarItemVisibility.Always

                    ' A Multiple value other than "S" or "M" skips both branches. The link, audit,
                    ' version, flag, relation and e-mail items then stay as the previous call set
                    ' them.
                    If Multiple = "S" Then
                        ' For a link (Strlink "1"), everything that belongs to the linked document
                        ' itself is hidden: versions, audit trail, export, flags, relations,
                        ' routing and e-mail.
                        If Strlink = 1 Then
                            popCreateLinkGrid.Visibility = BarItemVisibility.Never
                            popAudittrailGrid.Visibility = BarItemVisibility.Never
                            popVersionGrid.Visibility = BarItemVisibility.Never
                            popBurnCDGrid.Visibility = BarItemVisibility.Never
                            mnuSubExport.Visibility = BarItemVisibility.Never
                            popFlag.Visibility = BarItemVisibility.Never
                            popRelationGrid.Visibility = BarItemVisibility.Never
                            popRouteDocument.Visibility = BarItemVisibility.Never
                            popEmailWith.Visibility = BarItemVisibility.Never
                        Else
                            ' The burn-CD item is not set in this branch. For a single file that
                            ' is not a link, it stays visible from the common assignment above.
                            popCreateLinkGrid.Visibility = BarItemVisibility.Always
                            popAudittrailGrid.Visibility = BarItemVisibility.Always
                            popVersionGrid.Visibility = BarItemVisibility.Always
                            mnuSubExport.Visibility = BarItemVisibility.Always
                            popFlag.Visibility = BarItemVisibility.Always
                            popRelationGrid.Visibility = BarItemVisibility.Always
                            popRouteDocument.Visibility = BarItemVisibility.Always
                            popEmailWith.Visibility = BarItemVisibility.Always
                            ' Relations are enabled only on this path and for a single folder. The
                            ' multiple-selection branches of the folder and file cases, and the
                            ' "MF" case, all disable them.
                            popRelationGrid.Enabled = True
                        End If
                    ElseIf Multiple = "M" Then
                        ' For several files, the visibility of popFlag, mnuSubExport and
                        ' popEmailWith is not set anywhere in this case, so those items keep
                        ' whatever the previous call left. Routing stays as the lock branch set
                        ' it.
                        popOpenWithGrid.Visibility = BarItemVisibility.Never
                        popCreateLinkGrid.Visibility = BarItemVisibility.Never
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popAudittrailGrid.Visibility = BarItemVisibility.Never
                        popVersionGrid.Visibility = BarItemVisibility.Never
                        poppdf.Visibility = BarItemVisibility.Never
                        popScantofilegrid.Visibility = BarItemVisibility.Never

                        mnuRename.Enabled = False
                        popRelationGrid.Enabled = False
                    End If
                    ' This runs after the lock and selection branches, so it can only hide the PDF
                    ' and scan-to-file items, never show them. For example, an unlocked single
                    ' ".tif" keeps both, while a ".docx" loses both whatever its lock state.
                    If strExtension.ToUpper <> ".PDF" And strExtension.ToUpper <> ".TIFF" And strExtension.ToUpper <> ".TIF" Then
                        popScantofilegrid.Visibility = BarItemVisibility.Never
                        poppdf.Visibility = BarItemVisibility.Never
                    End If

                    ' A version row overrides all earlier choices, which is why this block comes
                    ' after them. Copy and delete stay available.
                    If strVer = "V" Then
                        popOpenNewTabGrid.Visibility = BarItemVisibility.Never
                        popSearchGrid.Visibility = BarItemVisibility.Never
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popRouteDocument.Visibility = BarItemVisibility.Never
                        poppdf.Visibility = BarItemVisibility.Never
                        popScantofilegrid.Visibility = BarItemVisibility.Never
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
                        ' Properties are hidden only for version rows and workflow items; every
                        ' other case shows them.
                        popPropertiesGrid.Visibility = BarItemVisibility.Never
                        popCreateLinkGrid.Visibility = BarItemVisibility.Never
                        popAudittrailGrid.Visibility = BarItemVisibility.Never
                        popVersionGrid.Visibility = BarItemVisibility.Never
                        popBurnCDGrid.Visibility = BarItemVisibility.Never
                        ' Relations are disabled but not hidden. For a non-link single version
                        ' row, the item therefore stays listed but greyed out.
                        popRelationGrid.Enabled = False
                    End If

                    ' "F" is the only mode that offers opening the file's location; the default
                    ' "E" hides it.
                    If strMode = "F" Then
                        popgridOpenFileLoc.Visibility = BarItemVisibility.Always
                    Else
                        popgridOpenFileLoc.Visibility = BarItemVisibility.Never
                    End If
                ' For several files, check-in, check-out and undo get defaults first, so a
                ' strOptional outside 0 to 4 still leaves Check Out shown. Per-file items such as
                ' view, rename, versions and audit trail stay hidden.
                Case "MF"
                    ' For several files, Multiple, Strlink, strExtension, strVer and strMode are
                    ' not read. Rename, PDF, scan-to-file and open-file-location are hidden
                    ' outright.
                    popFlag.Enabled = True
                    popViewGrid.Caption = "&View"
                    popViewGrid.Visibility = BarItemVisibility.Never
                    popOpenWithGrid.Visibility = BarItemVisibility.Never
                    popOpenNewTabGrid.Visibility = BarItemVisibility.Never
                    popCheckInGrid.Visibility = BarItemVisibility.Never
                    popCheckOutGrid.Visibility = BarItemVisibility.Always
                    popUndoCheckOutGrid.Visibility = BarItemVisibility.Never
                    popgridOpenFileLoc.Visibility = BarItemVisibility.Never
                    popCutGrid.Visibility = BarItemVisibility.Always
                    ' Relations are disabled before the lock check, so even a strOptional that
                    ' throws below leaves them disabled.
                    popRelationGrid.Enabled = False
                    ' A non-numeric strOptional throws here. By then the defaults above are set,
                    ' but cut's Enabled state and the common items below are not.
                    If strOptional = 0 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Always
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Never
                        popCutGrid.Enabled = True
                    ElseIf strOptional = 1 Then 'lock
                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popCutGrid.Enabled = False
                    ElseIf strOptional = 2 Then 'suspected locked
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popCutGrid.Enabled = False
                    ElseIf strOptional = 3 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popCutGrid.Enabled = False
                    ElseIf strOptional = 4 Then
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popCutGrid.Enabled = False
                    End If

                    ' Routing, link creation, import and scan are always hidden for several files,
                    ' whatever the lock state.
                    popImportDocsGrid.Visibility = BarItemVisibility.Never
                    popScanDocsGrid.Visibility = BarItemVisibility.Never
                    popCreateLinkGrid.Visibility = BarItemVisibility.Never
                    popRouteDocument.Visibility = BarItemVisibility.Never
                    popBurnCDGrid.Visibility = BarItemVisibility.Always
                    popExportToGrid.Visibility = BarItemVisibility.Always
                    popFolder.Visibility = BarItemVisibility.Always
                    ' E-mail is disabled for several files, and its visibility is not set in this
                    ' case.
                    popEmailWith.Enabled = False
                    popSearchGrid.Visibility = BarItemVisibility.Never
                    popCopyGrid.Visibility = BarItemVisibility.Always
                    popPasteGrid.Visibility = BarItemVisibility.Always
                    popDeleteGrid.Visibility = BarItemVisibility.Always
                    popRenameGrid.Visibility = BarItemVisibility.Never
                    popAudittrailGrid.Visibility = BarItemVisibility.Never
                    popVersionGrid.Visibility = BarItemVisibility.Never
                    popPropertiesGrid.Visibility = BarItemVisibility.Always
                    poppdf.Visibility = BarItemVisibility.Never
                    popScantofilegrid.Visibility = BarItemVisibility.Never


                    ' Paste stays disabled for several files, with no check of the cut or copy
                    ' list or the clipboard.
                    popPasteGrid.Enabled = False
                    mnuRename.Enabled = False

                ' Workflow items take the caption from strMode, then get a fixed menu with almost
                ' everything hidden.
                Case "WF" '******************************************* FROM WORKFLOW ASSOCIATION
                    ' View is shown first. A strMode other than "O", "V" or "M", such as the
                    ' default "E", leaves it visible with whatever caption the previous call set.
                    popViewGrid.Visibility = BarItemVisibility.Always
                    If strMode = "O" Then
                        ' In mode "O", strVer "X" hides Open. Any other strVer, including the
                        ' default "N", shows it captioned "&Open".
                        If strVer = "X" Then
                            popViewGrid.Visibility = BarItemVisibility.Never
                        Else
                            popViewGrid.Caption = "&Open"
                            popViewGrid.Visibility = BarItemVisibility.Always
                        End If
                    ElseIf strMode = "V" Then
                        popViewGrid.Caption = "&View"
                        popViewGrid.Visibility = BarItemVisibility.Always
                    ElseIf strMode = "M" Then
                        ' Mode "M" hides View without touching its caption.
                        popViewGrid.Visibility = BarItemVisibility.Never
                    End If

                    ' Apart from View, Delete is the only item this case makes visible; every
                    ' other item it touches is hidden. No Enabled state is set here, and popFolder
                    ' and popExportToGrid are not touched, so all of these carry over from the
                    ' previous call.
                    popDeleteGrid.Visibility = BarItemVisibility.Always
                    popOpenWithGrid.Visibility = BarItemVisibility.Never
                    popOpenNewTabGrid.Visibility = BarItemVisibility.Never
                    popSearchGrid.Visibility = BarItemVisibility.Never
                    popRenameGrid.Visibility = BarItemVisibility.Never
                    popRouteDocument.Visibility = BarItemVisibility.Never
                    poppdf.Visibility = BarItemVisibility.Never
                    popScantofilegrid.Visibility = BarItemVisibility.Never
                    popCutGrid.Visibility = BarItemVisibility.Never
                    popImportDocsGrid.Visibility = BarItemVisibility.Never
                    popScanDocsGrid.Visibility = BarItemVisibility.Never
                    popBurnCDGrid.Visibility = BarItemVisibility.Never

                    popEmailTo.Visibility = BarItemVisibility.Never
                    popFlag.Visibility = BarItemVisibility.Never
                    ' Only this case hides Paste and popEmailTo. The other cases show Paste
                    ' again, while popEmailTo stays as last set.
                    popPasteGrid.Visibility = BarItemVisibility.Never
                    popSearchGrid.Visibility = BarItemVisibility.Never
                    popCopyGrid.Visibility = BarItemVisibility.Never
                    popCheckInGrid.Visibility = BarItemVisibility.Never
                    popCheckOutGrid.Visibility = BarItemVisibility.Never
                    popUndoCheckOutGrid.Visibility = BarItemVisibility.Never
                    popPropertiesGrid.Visibility = BarItemVisibility.Never

                    popCreateLinkGrid.Visibility = BarItemVisibility.Never
                    popAudittrailGrid.Visibility = BarItemVisibility.Never
                    popVersionGrid.Visibility = BarItemVisibility.Never
                    popBurnCDGrid.Visibility = BarItemVisibility.Never
                    popRelationGrid.Visibility = BarItemVisibility.Never
                    mnuSubExport.Visibility = BarItemVisibility.Never
                    popgridOpenFileLoc.Visibility = BarItemVisibility.Never
                    popEmailWith.Visibility = BarItemVisibility.Never

            End Select
        Catch ex As Exception
            ' Any failure is logged, and shown only when show_error is True. The menu still opens
            ' with the items set before the failure.
            WriteLog(ex.ToString)
            ' MessageBox.Show waits until the message is dismissed, so with show_error on, this
            ' method returns only after the user closes it.
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
