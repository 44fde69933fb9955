' Event handlers and helpers for the main explorer form. Five toolbar handlers switch the card
' layout of the explorer grid on the current tab. The quick-email action exports the selected
' files into a temporary folder and passes their paths to a mail dialog. A rights grid is built by
' spreading a per-row rights string across twelve added columns, and a draw handler puts a user or
' group icon in front of each name. Child folders are loaded into a tree one level at a time, and
' the security rows that come with each level are merged into the shared dsSecurityRight dataset.
Imports System
Imports System.ServiceProcess
Imports System.Runtime.InteropServices
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.IO
Imports GalbeRio
Imports System.Drawing.Image
Imports System.DirectoryServices
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Utils
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Grid


Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Finds the control named gdExplorer on the selected main tab page, or on tcChild's selected
    ''' page when the main page holds a "tcchild" control. Only a LayoutView main view is switched;
    ''' any other view type is left as it is.
    ''' </summary>
    Private Sub tbtnMultiColmode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbtnMultiColmode.ItemClick
        Try
            If tcmain.SelectedTabPage.Controls.ContainsKey("tcchild") = False Then
                If TypeOf CType(tcmain.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Layout.LayoutView Then
                    CType(CType(tcmain.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Layout.LayoutView).OptionsView.ViewMode = LayoutViewMode.MultiColumn
                End If
            Else
                If TypeOf CType(tcChild.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Layout.LayoutView Then
                    CType(CType(tcChild.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Layout.LayoutView).OptionsView.ViewMode = LayoutViewMode.MultiColumn
                End If
            End If
        Catch ex As Exception
            ' As in every handler here, the error is always logged, and it is shown to the user
            ' only when show_error is set.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same lookup as the multi-column handler, including the child-tab case, but sets the
    ''' multi-row mode.
    ''' </summary>
    Private Sub tbtnMultiRowmode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbtnMultiRowmode.ItemClick
        Try
            If tcmain.SelectedTabPage.Controls.ContainsKey("tcchild") = False Then
                If TypeOf CType(tcmain.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Layout.LayoutView Then
                    CType(CType(tcmain.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Layout.LayoutView).OptionsView.ViewMode = LayoutViewMode.MultiRow
                End If
            Else
                If TypeOf CType(tcChild.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Layout.LayoutView Then
                    CType(CType(tcChild.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Layout.LayoutView).OptionsView.ViewMode = LayoutViewMode.MultiRow
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the two multi-mode handlers, this one looks only on the main tab page and never
    ''' consults tcChild. If that page has no gdExplorer, the cast yields Nothing, reading MainView
    ''' throws, and the exception is logged.
    ''' </summary>
    Private Sub tbtnsingleCardmode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbtnsingleCardmode.ItemClick
        Try
            If TypeOf CType(tcmain.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Layout.LayoutView Then
                CType(CType(tcmain.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Layout.LayoutView).OptionsView.ViewMode = LayoutViewMode.SingleRecord
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Main-tab-only lookup, like the single-card handler; sets the single-column mode.
    ''' </summary>
    Private Sub tbtnsingleColmode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbtnsingleColmode.ItemClick
        Try
            If TypeOf CType(tcmain.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Layout.LayoutView Then
                CType(CType(tcmain.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Layout.LayoutView).OptionsView.ViewMode = LayoutViewMode.Column
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Main-tab-only lookup, like the single-card handler; sets the single-row mode.
    ''' </summary>
    Private Sub tbtnsingleRowdmode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbtnsingleRowdmode.ItemClick
        Try
            If TypeOf CType(tcmain.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Layout.LayoutView Then
                CType(CType(tcmain.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Layout.LayoutView).OptionsView.ViewMode = LayoutViewMode.Row
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub mnuQuickEmail_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            ' The flags are refreshed first so the two checks below read current SMTPSettings
            ' values. Three guards follow in order, and each shows a warning and exits: alerts
            ' disabled, client-side alerts disabled, and then no email address for the user.
            Call RefreshEmailAlertFlags()
            If SMTPSettings.EnableEmailAlerts = False Then
                XtraMessageBox.Show(Me, Message("A269"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            If SMTPSettings.ClientSideAlert = False Then
                XtraMessageBox.Show(Me, Message("A270"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If


            If strUserEmail = "" Then
                XtraMessageBox.Show(Me, Message("A231"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' The attachment folder is deleted recursively and recreated, so each send starts
            ' empty and files exported for an earlier send are never picked up. Both branches
            ' leave the folder existing.
            Dim strcopypath As String = System.IO.Path.GetTempPath() & "Docsvault\Email_Attach"
            If Directory.Exists(strcopypath) Then
                Directory.Delete(strcopypath, True)
                Directory.CreateDirectory(strcopypath)
            Else
                Directory.CreateDirectory(strcopypath)
            End If
            Dim strexportpath As String = Nothing
            Dim i As Short
            Dim arrFilestmp1 As New ArrayList, strHR() As String

            ' GetSelectedRows returns row handles, and each handle is read back through
            ' gvActiveView.
            Dim indexes As Integer() = CType(gvActiveView, DevExpress.XtraGrid.Views.Base.ColumnView).GetSelectedRows
            For i = 0 To indexes.Length - 1
                ' Rows whose Name ends in ".lnk" (case-insensitive) are skipped, so they are never
                ' attached.
                If gvActiveView.GetRowCellValue(indexes(i), "Name").ToString.ToLower.EndsWith(".lnk") Then
                    Continue For
                End If
                ' GetPath with "N" yields a '>'-separated string, and the attachment file name is
                ' taken from its second segment. For example, a result whose second segment is
                ' "dir\a.pdf" gives the path of the attachment folder plus "\a.pdf".
                Dim strhierarchy As String = GetPath(gvActiveView.GetDataRow(indexes(i))("ID"), "N")
                strHR = strhierarchy.Split(">"c)

                ' When the focused node's root is not tagged "LC", the file is exported into the
                ' temporary folder. Otherwise the row's Path value is attached directly, with no
                ' copy.
                If trvExplorer.FocusedNode.RootNode.Tag <> "LC" Then
                    strexportpath = strcopypath & "\" & System.IO.Path.GetFileName(strHR(1))
                    ' The array is cut to its first segment before it is handed to clsFile.Export.
                    ' This happens after strHR(1) has already been read for the file name.
                    ReDim Preserve strHR(0)
                    If clsFile.Export(strHR, strcopypath, True) = True Then
                        arrFilestmp1.Add(strexportpath)
                    Else
                        ' A failed export ends the whole action, so no dialog opens. Files
                        ' exported before the failure stay in the temporary folder until the next
                        ' send clears it.
                        Exit Sub
                    End If
                Else
                    arrFilestmp1.Add(CType(gvActiveView.GetRowCellValue(indexes(i), "Path"), Object))
                End If
            Next i
            ' If every selected row was skipped, nothing is shown.
            If arrFilestmp1.Count > 0 Then
                Dim Frm As New frmQuickEmail(arrFilestmp1)
                Frm.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' explicitly.
                Frm.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The incoming table must already have four leading columns, with USERGROUPNAME at index 3 and
    ''' URIGHTS present. Twelve right columns are then appended at indices 4 to 15, and index 3 is
    ''' renamed to Name.
    ''' </summary>
    Private Sub FillGridRightfolder(ByRef dtrighttable As DataTable)
        CreateTableSecurity(dtrighttable)
        dtrighttable.Columns("USERGROUPNAME").ColumnName = "Name"
        Try
            Dim drright As DataRow
            Dim i, j As Integer
            For i = 0 To dtrighttable.Rows.Count - 1
                For j = 0 To 11
                    ' Character j of URIGHTS goes into column j+4. For example, for
                    ' "YNYYNNYNNYNY", List (column 4) gets "Y", Preview gets "N", and Avail.
                    ' Profiles (column 15) gets the last "Y". A string shorter than 12 characters
                    ' makes Substring throw, and the grid is then never bound.
                    dtrighttable.Rows(i)(j + 4) = dtrighttable.Rows(i)("URIGHTS").ToString().Substring(j, 1)
                Next
            Next
            ' A synthetic Administrator row is appended with all twelve rights set to "Y". Columns
            ' 0 and 2 stay null.
            drright = dtrighttable.NewRow
            drright(1) = "GR0001"
            drright(3) = "Administrator"
            For j = 4 To 15
                drright(j) = "Y"
            Next
            dtrighttable.Rows.Add(drright)
            gdRight.DataSource = dtrighttable
            ' The sort is set after binding. The grid binds through the table's default view, so
            ' it shows rows ordered by USERID and then NAME.
            dtrighttable.DefaultView.Sort = "USERID,NAME"
            ' A VisibleIndex of -1 hides the first three columns. Only Name and the twelve rights
            ' are displayed.
            gvRight.Columns(0).VisibleIndex = -1
            gvRight.Columns(1).VisibleIndex = -1
            gvRight.Columns(2).VisibleIndex = -1
            gvRight.Columns(3).Width = 80
            gvRight.Columns(4).Width = 30
            gvRight.Columns(5).Width = 50
            gvRight.Columns(6).Width = 40
            gvRight.Columns(7).Width = 50
            gvRight.Columns(8).Width = 70
            gvRight.Columns(9).Width = 85
            gvRight.Columns(10).Width = 95
            gvRight.Columns(11).Width = 90
            gvRight.Columns(12).Width = 85
            gvRight.Columns(13).Width = 65
            gvRight.Columns(14).Width = 45
            gvRight.Columns(15).Width = 80
            ' Header sorting is turned off for every visible column, so the user cannot override
            ' the USERID,NAME order.
            For j = 3 To 15
                gvRight.Columns(j).OptionsColumn.AllowSort = DefaultBoolean.False
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' The table and objDB.sqlcmd are disposed whether or not the fill succeeded.
            dtrighttable.Dispose()
            objDB.sqlcmd.Dispose()
        End Try
    End Sub
   
    ''' <summary>
    ''' Adds exactly twelve string columns, one per character of the rights string. Their order must
    ''' match the j+4 mapping and the width indices in FillGridRightfolder. Calling this twice on
    ''' one table throws on a duplicate column name; the error is logged, and the caller carries on.
    ''' </summary>
    Private Sub CreateTableSecurity(ByRef dtrighttable As DataTable)
        Try
            dtrighttable.Columns.Add("List", System.Type.GetType("System.String"))
            dtrighttable.Columns.Add("Preview", System.Type.GetType("System.String"))
            dtrighttable.Columns.Add("Read", System.Type.GetType("System.String"))
            dtrighttable.Columns.Add("New File", System.Type.GetType("System.String"))
            dtrighttable.Columns.Add("File Versions", System.Type.GetType("System.String"))
            dtrighttable.Columns.Add("Undo Checkout", System.Type.GetType("System.String"))
            dtrighttable.Columns.Add("Overwrite_Delete", System.Type.GetType("System.String"))
            dtrighttable.Columns.Add("Change Security", System.Type.GetType("System.String"))
            dtrighttable.Columns.Add("Change Owner", System.Type.GetType("System.String"))
            dtrighttable.Columns.Add("New Folder", System.Type.GetType("System.String"))
            dtrighttable.Columns.Add("Export", System.Type.GetType("System.String"))
            dtrighttable.Columns.Add("Avail. Profiles", System.Type.GetType("System.String"))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
   
    Private Sub mnuStaticWF_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuAddStaticWF.ItemClick
        Try
            ' Opens the static workflow settings dialog modally with False and Nothing, then
            ' disposes it.
            Dim Frm As New frmStaticWFSetting(False, Nothing)
            Frm.ShowDialog()
            Frm.Dispose()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Function to add icon in row at first column in table
    ''' </summary>
    Private Sub gvRight_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvRight.CustomDrawCell
        Try
            ' The text rectangle is shifted 16 pixels right and narrowed by 16, which leaves room
            ' for the 16x16 icon drawn at the left edge.
            Dim rectF As New RectangleF(e.Bounds.X + 16, e.Bounds.Y, e.Bounds.Width - 16, e.Bounds.Height)
            Dim stringF As New StringFormat()
            ' The name is kept on one line and cut with an ellipsis when it does not fit.
            stringF.FormatFlags = StringFormatFlags.NoWrap
            stringF.Trimming = StringTrimming.EllipsisCharacter
            ' Only the colName cell is painted here; every other cell uses the default drawing.
            If e.Column.Name = "colName" Then
                ' A USERID starting with "UR" gets the "User" icon, and anything else gets the
                ' "Group" icon. Setting Handled stops the grid from painting the text a second
                ' time.
                If gvRight.GetRowCellValue(e.RowHandle, "USERID").ToString.StartsWith("UR") Then
                    e.Graphics.DrawImage(imgNotifyIcon.Images("User"), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))

                    e.Graphics.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, rectF, stringF)
                    e.Handled = True
                Else
                    e.Graphics.DrawImage(imgNotifyIcon.Images("Group"), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                    e.Graphics.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, rectF, stringF)
                    e.Handled = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lkupProfileWF_GotFocus(sender As Object, e As EventArgs)

    End Sub

    Private Sub FillFolder_Batch(ByVal parNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim arrPFKey As New ArrayList, arrParamValues As New ArrayList
        Try
            ' Children are loaded only if the current user has the LIST right on the parent's SEID
            ' and OWNERID. Otherwise warning A49 is shown and the tree is left unchanged.
            If FileFolderRight(parNode("SEID"), parNode("OWNERID"), MainModule.RIGHT.LIST, Nothing, Nothing) Then

                arrPFKey.Add("INTID")
                arrPFKey.Add("FLID")
                arrPFKey.Add("UID")
                ' The parameters are INTID = 2, then FLID, then UID = current user. For a node
                ' whose Tag starts with "DR", FLID is the node's Path; for any other node it is
                ' the Tag itself.
                arrParamValues.Add(2)
                If Mid(parNode.Tag.ToString, 1, 2) = "DR" Then
                    arrParamValues.Add(parNode("Path"))
                Else
                    arrParamValues.Add(parNode.Tag)
                End If

                arrParamValues.Add(strUserId)
                Dim dsSecurity As DataSet = objDB.storeProcedureDataset("SELECTDRFL", arrPFKey, arrParamValues, Nothing, Nothing, Nothing, Nothing)
                Dim dtSecurity As New DataTable
                ' SELECTDRFL returns child folders in table 0 and security rows in table 1. Table
                ' 1 is renamed so that the merges below work with a table named "Security".
                dsSecurity.Tables(1).TableName = "Security"
                dtSecurity = dsSecurity.Tables("Security")
                ' The shared dataset is created lazily on the first load, and the first batch of
                ' security rows is merged straight into it.
                If dsSecurityRight Is Nothing Then
                    dsSecurityRight = New DataSet()
                    dsSecurityRight.Merge(dtSecurity)
                End If
                Dim drRowSecurity As DataRow()
                For r As Integer = 0 To dtSecurity.Rows.Count - 1
                    ' For each incoming row, the first stored row matching the filter is marked
                    ' deleted. AcceptChanges then physically removes the marked rows before the
                    ' incoming ones are merged. On the first call, this removes the rows that were
                    ' just seeded, so they appear only once after the merge.
                    drRowSecurity = dsSecurityRight.Tables(0).Select("SecurityID='" & dtSecurity.Rows(r)("SecurityID") & " ' and Userid='" & dtSecurity.Rows(r)("Userid") & "'")
                    If drRowSecurity.Length > 0 Then
                        drRowSecurity(0).Delete()
                    End If

                Next
                dsSecurityRight.Tables(0).AcceptChanges()
                dsSecurityRight.Merge(dtSecurity)
                Dim cDRIcon As Short, chnode As DevExpress.XtraTreeList.Nodes.TreeListNode, iconcount As Short
                ' BeginUnboundLoad must be paired with EndUnboundLoad, so the tree is refreshed
                ' once after all nodes are added rather than once per node.
                trvFillingLoc.BeginUnboundLoad()
                For i As Integer = 0 To dsSecurity.Tables(0).Rows.Count - 1
                    ' The icon state is 0 when CKOUT is null, 1 when the row is checked out by the
                    ' current user, and 2 when someone else holds it. For example, ICONID 5 held
                    ' by another user looks up "AUM5" with state 2.
                    If dsSecurity.Tables(0).Rows(i)("CKOUT") Is DBNull.Value Then
                        iconcount = 0
                    Else
                        If strUserId = dsSecurity.Tables(0).Rows(i)("CKOUT") Then
                            iconcount = 1
                        Else
                            iconcount = 2
                        End If
                    End If
                    cDRIcon = CShort(GetIconIDX("AUM" & dsSecurity.Tables(0).Rows(i)("ICONID"), iconcount, False))
                    ' Each child is appended under parNode with the chosen image index. The two -1
                    ' arguments pass no other image.
                    chnode = trvFillingLoc.AppendNode(New Object() {dsSecurity.Tables(0).Rows(i)("DFNAME")}, parNode.Id, -1, -1, cDRIcon)
                    chnode.Tag = dsSecurity.Tables(0).Rows(i)("FOLDERID")
                    ' HASCHILD sets the expand button before any grandchildren are loaded, which
                    ' lets the next level be loaded on demand.
                    chnode.HasChildren = dsSecurity.Tables(0).Rows(i)("HASCHILD")
                    ' A child's Path is its parent's Path plus "\" and its FOLDERID, so it is
                    ' built as a chain of folder IDs. For example, a parent Path "P" and FOLDERID
                    ' "F7" give "P\F7".
                    chnode("Path") = parNode("Path") & "\" & dsSecurity.Tables(0).Rows(i)("FOLDERID")
                    chnode("SEID") = dsSecurity.Tables(0).Rows(i)("SEID")
                    chnode("Notes") = dsSecurity.Tables(0).Rows(i)("NOTES")
                    chnode("OWNERID") = dsSecurity.Tables(0).Rows(i)("OWNERID")
                    chnode("ICONID") = dsSecurity.Tables(0).Rows(i)("ICONID")
                Next
                trvFillingLoc.EndUnboundLoad()

            Else
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' The parameter lists are released whether the load succeeded, was denied, or failed.
            arrPFKey = Nothing
            arrParamValues = Nothing
        End Try
    End Sub
End Class
End Namespace
