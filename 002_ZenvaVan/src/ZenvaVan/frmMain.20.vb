' Handles the main explorer window's menu actions: opening a folder's edit form for field
' customization, showing the user's profile dialog, setting window visibility on activation, and
' starting in-place renames. Rename requests reach RenameObjectFromGrid or RenameFromTree either
' straight from the grid and tree popups or through mnuRename, which picks one by the
' blnClickOnGrid flag. Both rename paths check the item's root tag and kind, and for "DV" items
' also existence and the overwrite-and-delete right. Only then do they record the old name in
' strOldObjName, set blnRename and make the Name column the only editable one. Every handler
' catches exceptions, logs them with WriteLog and shows the full text only when show_error is set.
Imports System.IO
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Management
Imports ZenvaVan.DVConstants
Imports Microsoft.SqlServer.Management
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports AxMSMAPI
Imports DevExpress.XtraRichEdit
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraBars
Imports GdPicture
Imports System.ServiceProcess
Imports Microsoft.Search.Interop
Imports Microsoft.Win32
Imports GalbeRio


Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Opens the edit form for the focused tree folder on its sixth tab. If a form for that folder
    ''' is already open, it is activated instead of a second one being created.
    ''' </summary>
    Private Sub mnuCustomizeFields_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCustomizeGridBlank.ItemClick
        '************************************************************************************
        'Purpose:   To edit structures.
        'Returns:   Nothing
        'Reason:    Created to fix bug number 2223, fix for bug 2426
        '************************************************************************************
        Try
            ' The folder id is the last segment of the node's Path value, so a Path ending in
            ' "\F12" gives the id "F12".
            Dim strId As String = System.IO.Path.GetFileName(trvExplorer.FocusedNode.Item("Path"))

            If Not IsFileFolderExist(strId) Then
                XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' hstfrmedit maps folder ids to their open edit forms, which keeps this handler to one
            ' form per folder.
            If Not hstfrmedit.Contains(strId) Then
                Dim dtHContact As DataTable
                Dim drowHContact As DataRow
                Dim dtNew As New DataTable
                ' The array has ten slots but only nine are filled; DataColumnCollection.AddRange
                ' skips the Nothing entry, so the table gets nine columns.
                Dim dcolNew(9) As DataColumn
                Dim intCount As Integer
                dcolNew(0) = New DataColumn("Name", Type.GetType("System.String"))
                dcolNew(1) = New DataColumn("Description", Type.GetType("System.String"))
                dcolNew(2) = New DataColumn("Created Date", Type.GetType("System.DateTime"))
                dcolNew(3) = New DataColumn("Modified Date", Type.GetType("System.DateTime"))
                dcolNew(4) = New DataColumn("Accessed Date", Type.GetType("System.DateTime"))
                dcolNew(5) = New DataColumn("Path", Type.GetType("System.String"))
                dcolNew(6) = New DataColumn("Out By", Type.GetType("System.String"))
                dcolNew(7) = New DataColumn("Tag", Type.GetType("System.String"))
                dcolNew(8) = New DataColumn("ID", Type.GetType("System.String"))
                dtNew.Columns.AddRange(dcolNew)

                ' Single quotes in the id are doubled before the id is placed inside the quoted
                ' SQL literal.
                dtHContact = objDB.cmdDataTable("select FolderId, FolderName,Folderdesc,Foldercreatedate,FolderModifiedDate,FolderAccessedDate,CHECKOUTBY from folderstructure where folderid='" & strId.Replace("'", "''") & "'")
                ' Database fields are copied into the display-named columns. Path comes from the
                ' tree node rather than the database, and Tag is fixed to "b".
                For intCount = 0 To dtHContact.Rows.Count - 1
                    drowHContact = dtNew.NewRow
                    drowHContact.Item("Name") = dtHContact.Rows(intCount).Item("FolderName")
                    drowHContact.Item("Description") = dtHContact.Rows(intCount).Item("Folderdesc")
                    drowHContact.Item("Created Date") = dtHContact.Rows(intCount).Item("Foldercreatedate")
                    drowHContact.Item("Modified Date") = dtHContact.Rows(intCount).Item("FolderModifiedDate")
                    drowHContact.Item("Accessed Date") = dtHContact.Rows(intCount).Item("FolderAccessedDate")
                    drowHContact.Item("Path") = trvExplorer.FocusedNode.Item("Path")
                    drowHContact.Item("Out By") = dtHContact.Rows(intCount).Item("CHECKOUTBY")
                    drowHContact.Item("Tag") = "b"
                    drowHContact.Item("ID") = strId
                    dtNew.Rows.Add(drowHContact)
                Next
                dtHContact.Dispose()
                ' Only the first row goes to the form. If the query returned no rows, Rows(0)
                ' throws, and the catch block logs the error without opening a form.
                Dim frmMem As New frmEditCabinetFolder(dtNew.Rows(0), False)
                ' The form is registered before it is shown, so a repeated click while it is open
                ' takes the activate branch.
                hstfrmedit.Add(strId, frmMem)
                ' Clearing blnClickOnGrid makes mnuRename treat the tree, not the grid, as the
                ' last clicked control.
                blnClickOnGrid = False
                frmMem.Show()
                frmMem.tabctrlNew.SelectedTabPageIndex = 5
                ' Focus returns to preNode after the new form is shown.
                trvExplorer.SetFocusedNode(preNode)
            Else
                hstfrmedit(strId).activate()
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' When blnSilent is set or strConnectMode is 2 or 3, the form is hidden and blnSilent is
    ''' cleared. A later activation can then show the form, unless strConnectMode still selects
    ''' hiding.
    ''' </summary>
    Private Sub frmMain2_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        'Returns: Nothing
        'Reason: Added/Modified code to expand the tree in desired way.(SL-13043)
        Try    'Bug ID:3356
            If blnSilent OrElse strConnectMode = 2 OrElse strConnectMode = 3 Then
                blnSilent = False
                Me.Visible = False
                Exit Sub
            Else
                Me.Visible = True
            End If
            ' blnExpanded makes the collapse-and-expand run only on the first visible activation,
            ' even when preNode is Nothing. Later activations keep whatever expansion the user
            ' left.
            If Not blnExpanded Then
                If Not preNode Is Nothing Then
                    trvExplorer.CollapseAll()
                    preNode.Expanded = True
                End If
                blnExpanded = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the user form as a modal dialog with its caption changed for profile editing.
    ''' </summary>
    Private Sub mnuMyProfile_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuMyProfile.ItemClick
        Try
            Dim frmUser As New frmUser
            frmUser.Text = "Edit My Profile"
            frmUser.ShowDialog()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub popRenameGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popRenameGrid.ItemClick
        'Purpose:   To Rename a folder and document
        Try
            RenameObjectFromGrid()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Puts the focused grid row's Name cell into edit mode after the same checks that tree renames
    ''' use.
    ''' </summary>
    Sub RenameObjectFromGrid()
        Try

            Dim intI As Int16
            ' The focused tree node's root tag selects the rules. A "DV" root checks storage and
            ' rights, an "LC" root checks only node kind, and any other root does nothing.
            Select Case trvExplorer.FocusedNode.RootNode.Tag
                Case "DV"
                    ' Rows whose ID starts with "DR" are checked for existence by their Path
                    ' value; all other rows are checked by their ID.
                    If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString().StartsWith("DR") = False Then
                        If Not IsFileFolderExist(gvActiveView.GetFocusedRowCellValue("ID")) Then
                            XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                    Else
                        If IsFileFolderExist(gvActiveView.GetFocusedRowCellValue("Path")) = False Then
                            XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                    End If
                    ' The overwrite-and-delete right is evaluated from the focused row's SEID and
                    ' OWNERID values, read through objMain's active view.
                    If FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), MainModule.RIGHT.OVERWRITEANDDELETE, Nothing, Nothing) Then
                        ' Rows with a LinkTo value are skipped with no message, so linked items
                        ' are never renamed here.
                        If (IsDBNull(gvActiveView.GetFocusedRowCellValue("LinkTo"))) Then
                            blnRename = True

                            ' In thumbnail mode only the old name is recorded; the grid is not
                            ' switched into editing.
                            If blnthumbnail = True Then
                                strOldObjName = gvActiveView.GetFocusedRowCellValue("Name")
                            Else
                                strOldObjName = gvActiveView.GetFocusedRowCellValue("Name")

                                gvActiveView.FocusedColumn = gvActiveView.Columns.Item("Name")
                                gvActiveView.OptionsBehavior.Editable = True
                                ' Every column is locked and then only Name is unlocked, so the
                                ' edit can change nothing but the name.
                                For intI = 0 To gvActiveView.Columns.Count - 1
                                    gvActiveView.Columns(intI).OptionsColumn.AllowEdit = False
                                Next
                                gvActiveView.Columns("Name").OptionsColumn.AllowEdit = True
                                ' The posted Enter keystroke goes to the active window, where it
                                ' opens the editor on the focused Name cell.
                                System.Windows.Forms.SendKeys.Send("{ENTER}")
                            End If
                        End If
                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                Case "LC"
                    ' Under an "LC" root, rows cannot be renamed while the focused node is tagged
                    ' "LC", "MN" or "MWN", or is an "MC" node at level 1.
                    Select Case trvExplorer.FocusedNode.Tag
                        '22.07.2008, Bug:The current operation cannot be completed as the item is being used by another operation.
                        Case "LC", "MN", "MWN"
                            Exit Sub

                        Case "MC"
                            If trvExplorer.FocusedNode.Level = 1 Then
                                Exit Sub
                            End If
                    End Select

                    blnRename = True

                    strOldObjName = gvActiveView.GetFocusedRowCellValue("Name")

                    gvActiveView.FocusedColumn = gvActiveView.Columns.Item("Name")
                    gvActiveView.OptionsBehavior.Editable = True
                    For intI = 0 To gvActiveView.Columns.Count - 1
                        gvActiveView.Columns(intI).OptionsColumn.AllowEdit = False
                    Next
                    gvActiveView.Columns("Name").OptionsColumn.AllowEdit = True
                    System.Windows.Forms.SendKeys.Send("{ENTER}")
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' blnClickOnGrid, set by earlier grid or tree clicks, decides whether the menu renames the
    ''' grid row or the tree node.
    ''' </summary>
    Private Sub mnuRename_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuRename.ItemClick
        Try
            If blnClickOnGrid = True Then
                RenameObjectFromGrid()
            Else
                RenameFromTree()

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub popRenameTree_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popRenameTree.ItemClick
        Try
            RenameFromTree()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Starts an in-place edit of the focused tree node's name column after checking its kind and,
    ''' for "DV" items, its existence and rights.
    ''' </summary>
    Private Sub RenameFromTree()
        Try 'Bug ID:1457
            ' The "DV" root node itself is never renamed; its descendants are.
            Select Case trvExplorer.FocusedNode.RootNode.Tag
                Case "DV"
                    Select Case trvExplorer.FocusedNode.Tag
                        Case "DV"
                            Exit Sub
                        Case Else
                            ' Here the id is taken from column 1 by index, which the customize
                            ' handler reads by the name "Path".
                            Dim strId As String = System.IO.Path.GetFileName(trvExplorer.FocusedNode.Item(1))
                            If Not IsFileFolderExist(strId) Then
                                XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Sub
                            End If

                            ' Rights come from the node's own SEID and OWNERID values rather than
                            ' from a grid row.
                            If FileFolderRight(trvExplorer.FocusedNode.Item("SEID"), trvExplorer.FocusedNode.Item("OWNERID"), MainModule.RIGHT.OVERWRITEANDDELETE, Nothing, Nothing) = True Then
                                blnRename = True

                                strOldObjName = trvExplorer.FocusedNode.Item(0)

                                trvExplorer.FocusedColumn = trvExplorer.Columns.Item("Name")
                                ' tempnode keeps the node being renamed, and column 1 is locked so
                                ' that only column 0, the name, can be edited.
                                tempnode = trvExplorer.FocusedNode
                                trvExplorer.OptionsBehavior.Editable = True
                                trvExplorer.Columns(1).OptionsColumn.AllowEdit = False
                                trvExplorer.Columns(0).OptionsColumn.AllowEdit = True
                                ' Selection inversion is switched on at the same time as editing
                                ' is enabled.
                                trvExplorer.OptionsSelection.InvertSelection = True


                                blnRename = True
                                System.Windows.Forms.SendKeys.Send("{ENTER}")


                            Else
                                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Sub
                            End If
                    End Select
                Case "LC"
                    ' Under an "LC" root these nodes cannot be renamed: "LC", "MN" and "MWN" at
                    ' any level, "MD" and "DT" at level 1, and "MC" at levels 1 and 2.
                    Select Case trvExplorer.FocusedNode.Tag
                        '22.07.2008, Bug:The current operation cannot be completed as the item is being used by another operation.
                        Case "LC"
                            Exit Sub
                        Case "MD", "DT"
                            If trvExplorer.FocusedNode.Level = 1 Then
                                Exit Sub
                            End If
                        Case "MC"
                            If (trvExplorer.FocusedNode.Level = 1) OrElse (trvExplorer.FocusedNode.Level = 2) Then
                                Exit Sub
                            End If
                        Case "MN", "MWN"
                            Exit Sub
                    End Select

                    ' Allowed "LC" nodes follow the same edit setup as "DV" nodes, but without
                    ' existence or rights checks.
                    blnRename = True

                    strOldObjName = trvExplorer.FocusedNode.Item(0)

                    trvExplorer.FocusedColumn = trvExplorer.Columns.Item("Name")
                    tempnode = trvExplorer.FocusedNode
                    trvExplorer.OptionsBehavior.Editable = True
                    trvExplorer.Columns(1).OptionsColumn.AllowEdit = False
                    trvExplorer.Columns(0).OptionsColumn.AllowEdit = True
                    trvExplorer.OptionsSelection.InvertSelection = True


                    blnRename = True
                    System.Windows.Forms.SendKeys.Send("{ENTER}")
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
