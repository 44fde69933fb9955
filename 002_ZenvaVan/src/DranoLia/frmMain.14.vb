' Opens a property editor for the focused folder or drawer and starts in-place renaming of items
' in the grid, thumbnail panel or explorer tree. Rename requests go to RenameObjectFromGrid or
' RenameFromTree, depending on blnClickOnGrid. Each rename path first checks the root node tag
' ("DV" or "LC") and the focused node tag to refuse items that cannot be renamed. It then sets
' blnRename, saves the current name in strOldObjName and opens an editor limited to the Name
' column. Open editor windows are kept in hstfrmedit, keyed by the tree tag, so a second request
' brings the existing window forward instead of opening another.
Imports System.Runtime.InteropServices
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraBars
Imports DevExpress.XtraTab.ViewInfo
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports System.IO
Imports System.Management
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm
#Region " Windows Form Designer generated code "

#End Region
    Private Sub mnuCustomizeFields_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCustomizeGridBlank.ItemClick, mnuCustomizeFields.ItemClick
        Try
            Dim strFolderID As String
            Dim obj As frmEditCabinetFolder
            Dim dr As DataRow

            ' The focused node's tag is both the key into hstfrmedit and the database ID; drawer
            ' tags start with "DR".
            strFolderID = CStr(trvExplorer.FocusedNode.Tag)
            If IsFileFolderExist(strFolderID) = False Then
                XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' The lookup runs before any drawer ID is turned into a folder ID, so the key matches
            ' the one stored at the Add calls below.
            If hstfrmedit.Contains(strFolderID) = False Then
                Dim dtEdit As New DataTable()
                ' These nine columns give the row its shape; the row is handed to
                ' frmEditCabinetFolder as its data.
                Dim dc(9) As DataColumn
                dc(0) = New DataColumn("Name", Type.GetType("System.String"))
                dc(1) = New DataColumn("Description", Type.GetType("System.String"))
                dc(2) = New DataColumn("Created Date", Type.GetType("System.DateTime"))
                dc(3) = New DataColumn("Modified Date", Type.GetType("System.DateTime"))
                dc(4) = New DataColumn("Accessed Date", Type.GetType("System.DateTime"))
                dc(5) = New DataColumn("Path", Type.GetType("System.String"))
                dc(6) = New DataColumn("Check Out", Type.GetType("System.String"))
                dc(7) = New DataColumn("Tag", Type.GetType("System.String"))
                dc(8) = New DataColumn("ID", Type.GetType("System.String"))
                dtEdit.Columns.AddRange(dc)
                Dim ID As String
                ID = strFolderID
                ' A drawer is shown through its folder, so a tag such as "DR12" is replaced by
                ' that drawer's folderid from the drawer table. Single quotes are doubled so the
                ' value stays inside the SQL literal.
                If strFolderID.Substring(0, 2) = "DR" Then
                    strFolderID = CStr(objDB.cmdExecuteScalar("select folderid from drawer where drawerid='" & strFolderID.Replace("'", "''") & "'", False))
                End If
                ' fbReader is a form-level field, and it is closed as soon as the rows are copied.
                fbReader = objDB.cmdExecuteReader("select FolderId, FolderName,Folderdesc,Foldercreatedate,FolderModifiedDate,FolderAccessedDate,CHECKOUTBY from folderstructure where folderid='" & strFolderID.Replace("'", "''") & "'")
                While fbReader.Read
                    dr = dtEdit.NewRow
                    dr("Name") = fbReader("FolderName")
                    dr("Description") = fbReader("Folderdesc")
                    dr("Created Date") = fbReader("Foldercreatedate")
                    dr("Modified Date") = fbReader("FolderModifiedDate")
                    dr("Accessed Date") = fbReader("FolderAccessedDate")
                    ' Path is taken from the tree node's second column, not from the folder
                    ' record.
                    dr("Path") = trvExplorer.FocusedNode.Item(1)
                    dr("Check Out") = fbReader("CHECKOUTBY")
                    dr("Tag") = "b"
                    ' For a drawer, the row keeps the drawer ID even though the data came from its
                    ' folder.
                    If ID.Substring(0, 2) = "DR" Then
                        dr("ID") = ID
                    Else
                        dr("ID") = strFolderID
                    End If
                    dtEdit.Rows.Add(dr)
                End While
                fbReader.Close()
                ' Only the first row is used. If no folder record matched, Rows(0) throws, the
                ' Catch logs it, and no window is opened or registered.
                obj = New frmEditCabinetFolder(dtEdit.Rows(0), False)
                ' The window is registered under the original tag (the drawer ID for drawers), so
                ' a later click on the same node reaches the Else branch below.
                If ID.Substring(0, 2) = "DR" Then
                    hstfrmedit.Add(ID, obj)
                Else
                    hstfrmedit.Add(strFolderID, obj)
                End If
                ' Clearing blnClickOnGrid makes the next mnuRename click rename from the tree
                ' rather than the grid.
                blnClickOnGrid = False
                obj.Show()
                ' The editor must be shown before its tab control is switched to the fifth page
                ' (index 4).
                obj.tabctrlNew.SelectedTabPageIndex = 4
                ' Focus is put back on preNode after the new window appears.
                trvExplorer.SetFocusedNode(preNode)
            Else
                ' This is the branch taken when an editor for this tag is already open; it is
                ' activated rather than opened a second time.
                hstfrmedit.Item(strFolderID).activate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub
    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' The form is shown only when blnSilent is off and strConnectMode is neither 2 nor 3.
            ' blnSilent is cleared on the activation that hides the form, so it hides the form
            ' once. Connect modes 2 and 3 hide the form on every activation.
            If Not (blnSilent) AndAlso Not (strConnectMode = 2 OrElse strConnectMode = 3) Then
                Me.Visible = True
            Else
                blnSilent = False
                Me.Visible = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub
    Private Sub popRenameGrid_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popRenameGrid.ItemClick
        Try
            RenameObjectFromGrid()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString())
            End If
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Starts renaming the focused grid row, or its thumbnail when thumbnail view is on. Under "DV"
    ''' the item must still exist, checked by its ID. Under "LC" no existence check is made.
    ''' </summary>
    Sub RenameObjectFromGrid()
        Try
            Dim i As Short
            Select Case trvExplorer.FocusedNode.RootNode.Tag
                Case "DV"
                    If IsFileFolderExist(CStr(gvActiveView.GetFocusedRowCellValue("ID"))) = False Then
                        XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    blnRename = True
                    ' Only rows with a null LinkTo get an editor. For other rows blnRename is set
                    ' but nothing opens.
                    If IsDBNull(gvActiveView.GetFocusedRowCellValue("LinkTo")) Then
                        If blnthumbnail Then
                            ' In thumbnail view the item is a UCth control inside
                            ' pnlthControl/pnlwindow on the selected tab page, and it is matched
                            ' on either the row's ID or its Path.
                            For Each ct As Control In objMain.tcMain.SelectedTabPage.Controls.Item("pnlthControl").Controls.Item("pnlwindow").Controls
                                If CType(ct, UCth).Fid = gvActiveView.GetFocusedRowCellValue("ID") OrElse CType(ct, UCth).Fid = gvActiveView.GetFocusedRowCellValue("Path") Then
                                    ' The label is swapped for an editable text box that starts
                                    ' with the same text, fully selected, so typing replaces the
                                    ' old name.
                                    strOldObjName = CType(ct, UCth).lblName.Text
                                    CType(ct, UCth).lblName.Visible = False
                                    CType(ct, UCth).txtName.Visible = True
                                    CType(ct, UCth).txtName.Text = CType(ct, UCth).lblName.Text
                                    CType(ct, UCth).txtName.Focus()
                                    CType(ct, UCth).txtName.SelectAll()
                                    CType(ct, UCth).txtName.Properties.ReadOnly = False
                                End If
                            Next
                            ' The thumbnail case returns here, so the grid editor is not also
                            ' opened.
                            Exit Sub
                        Else
                            strOldObjName = gvActiveView.GetFocusedRowCellValue("Name")
                            ' All columns except Name are locked first, so the editor opened
                            ' below can only be the Name cell's.
                            gvActiveView.FocusedColumn = gvActiveView.Columns.Item("Name")
                            gvActiveView.OptionsBehavior.Editable = True
                            For i = 0 To gvActiveView.Columns.Count - 1
                                gvActiveView.Columns(i).OptionsColumn.AllowEdit = False
                            Next
                            gvActiveView.Columns.Item("Name").OptionsColumn.AllowEdit = True
                            gvActiveView.ShowEditor()
                            Exit Sub
                        End If
                    End If
                Case "LC"
                    ' Under "LC", nodes tagged LC, MN or MWN can never be renamed, and MC nodes
                    ' cannot be renamed at level 1.
                    Select Case trvExplorer.FocusedNode.Tag
                        Case "LC", "MN", "MWN"
                            Exit Sub
                        Case "MC"
                            If trvExplorer.FocusedNode.Level = 1 Then Exit Sub
                    End Select
                    blnRename = True
                    ' The LC branch uses the same Name-only editor setup as the DV grid branch
                    ' above.
                    strOldObjName = gvActiveView.GetFocusedRowCellValue("Name")
                    gvActiveView.FocusedColumn = gvActiveView.Columns.Item("Name")
                    gvActiveView.OptionsBehavior.Editable = True
                    For i = 0 To gvActiveView.Columns.Count - 1
                        gvActiveView.Columns(i).OptionsColumn.AllowEdit = False
                    Next
                    gvActiveView.Columns.Item("Name").OptionsColumn.AllowEdit = True
                    gvActiveView.ShowEditor()
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub
    Private Sub mnuRename_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuRename.ItemClick
        Try
            ' blnClickOnGrid records whether the grid or the tree was last used, and it decides
            ' which rename path runs.
            If blnClickOnGrid Then
                RenameObjectFromGrid()
            Else
                RenameFromTree()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub popRenameTree_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popRenameTree.ItemClick
        Try
            RenameFromTree()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString())
            End If
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Starts in-place renaming of the focused tree node. The "DV" root node itself is never
    ''' renamed.
    ''' </summary>
    Private Sub RenameFromTree()
        Try
            Select Case trvExplorer.FocusedNode.RootNode.Tag
                Case "DV"
                    Select Case trvExplorer.FocusedNode.Tag
                        Case "DV"
                            Exit Sub
                    End Select
                    ' Unlike the grid, the existence check here uses the last segment of the
                    ' node's Path column. For example, "C:\Docs\Report" is checked as "Report".
                    If IsFileFolderExist(System.IO.Path.GetFileName(CStr(trvExplorer.FocusedNode.Item(1)))) = False Then
                        XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    blnRename = True
                    strOldObjName = trvExplorer.FocusedNode.Item(0)
                    trvExplorer.FocusedColumn = trvExplorer.Columns.Item("Name")
                    ' tempnode and strOldObjName are form-level state that keep the node being
                    ' edited and its name before the edit.
                    tempnode = trvExplorer.FocusedNode
                    trvExplorer.OptionsBehavior.Editable = True
                    ' Only the Name column (index 0) is editable, so the editor opened below
                    ' is the Name cell's, not the Path cell's.
                    trvExplorer.Columns(1).OptionsColumn.AllowEdit = False
                    trvExplorer.Columns(0).OptionsColumn.AllowEdit = True
                    ' InvertSelection is switched on while the editor is open.
                    trvExplorer.OptionsSelection.InvertSelection = True
                    blnRename = True
                    trvExplorer.ShowEditor()
                Case "LC"
                    ' The "LC" rules are by level: the LC root, MN and MWN are never renamed; MD
                    ' and DT cannot be renamed at level 1; MC cannot be renamed at level 1 or 2.
                    Select Case trvExplorer.FocusedNode.Tag
                        Case "LC"
                            Exit Sub
                        Case "MD", "DT"
                            If trvExplorer.FocusedNode.Level = 1 Then Exit Sub
                        Case "MC"
                            If trvExplorer.FocusedNode.Level = 1 OrElse trvExplorer.FocusedNode.Level = 2 Then Exit Sub
                        Case "MN", "MWN"
                            Exit Sub
                    End Select
                    ' From here the steps are the same as the DV tree branch: save the old name,
                    ' lock the Path column and open the Name editor.
                    blnRename = True
                    strOldObjName = trvExplorer.FocusedNode.Item(0)
                    trvExplorer.FocusedColumn = trvExplorer.Columns.Item("Name")
                    tempnode = trvExplorer.FocusedNode
                    trvExplorer.OptionsBehavior.Editable = True
                    trvExplorer.Columns(1).OptionsColumn.AllowEdit = False
                    trvExplorer.Columns(0).OptionsColumn.AllowEdit = True
                    trvExplorer.OptionsSelection.InvertSelection = True
                    blnRename = True
                    trvExplorer.ShowEditor()
            End Select

        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

End Class
End Namespace
