Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList.Columns
Imports System.IO
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports GalbeRio.ModMain

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'Treeview KeyUp event
    Private Sub trvExplorer_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trvExplorer.KeyUp
        ' Handles keyboard navigation of the explorer tree. Every exception is logged, and it is
        ' shown in a message box only when show_error is set.
        Try
            ' navigating using arrow keys
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Escape Or e.KeyCode = Keys.Return Then
                ' Moving focus, cancelling or confirming ends any in-place rename. The flag is
                ' cleared and editing is switched off for the tree and its first two columns, so
                ' later typing no longer edits a node caption.
                blnRename = False : trvExplorer.OptionsBehavior.Editable = False : trvExplorer.Columns(1).OptionsColumn.AllowEdit = False : trvExplorer.Columns(0).OptionsColumn.AllowEdit = False
            End If

            ' Up and Down have already moved focus by the time KeyUp fires, so the tab page and
            ' menu are refreshed for the newly focused node; "E" is the context marker passed to
            ' MenuOnKeyUp.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
                FillTabPage()
                MenuOnKeyUp(trvExplorer.FocusedNode, "E")
            ElseIf e.KeyCode = Keys.Right Then
                trvExplorer.FocusedNode.Expanded = True
            ElseIf e.KeyCode = Keys.Left Then
                ' Left works like a file explorer: an open node is collapsed first, and only a
                ' second press moves focus up to the parent.
                If trvExplorer.FocusedNode.Expanded = True Then
                    trvExplorer.FocusedNode.Expanded = False
                Else
                    ' Root nodes have no parent, so Left on a collapsed root does nothing.
                    If Not trvExplorer.FocusedNode.ParentNode Is Nothing Then
                        trvExplorer.SetFocusedNode(trvExplorer.FocusedNode.ParentNode)
                        FillTabPage()
                        MenuOnKeyUp(trvExplorer.FocusedNode, "E")
                    End If
                End If
            End If

            ' The context-menu key reuses the right-click handler. It simulates a right mouse-up
            ' inside the focused row, 10 pixels right of its state image and 10 pixels below its
            ' top edge.
            If e.KeyCode = Keys.Apps Then

                Dim tlvi As DevExpress.XtraTreeList.ViewInfo.TreeListViewInfo = trvExplorer.ViewInfo
                Dim rvi As DevExpress.XtraTreeList.ViewInfo.RowInfo = tlvi.RowsInfo(trvExplorer.FocusedNode)
                ' RowsInfo gives Nothing for a node that is not laid out, such as one scrolled out
                ' of view, and then no menu is shown.
                If Not rvi Is Nothing Then
                    trvExplorer_MouseUp(sender, New MouseEventArgs(MouseButtons.Right, 1, rvi.StateImageBounds.X + 10, rvi.Bounds.Y + 10, 0))
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#Region "Treelist Focused node changed Case of DVNode : (WF / DV) "

    Private Sub trvExplorer_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles trvExplorer.FocusedNodeChanged
        Try
            ' Ignored while logging out, so tree changes during teardown trigger no queries or
            ' menu updates.
            If blnLogOut = True Then Exit Sub
            ' A focus change during a rename ends the rename the same way the navigation keys do,
            ' and also restores inverted selection drawing.
            If blnRename = True Then
                blnRename = False            'Added false after rename complete on 20-Sep-10
                trvExplorer.OptionsBehavior.Editable = False : trvExplorer.Columns(1).OptionsColumn.AllowEdit = False : trvExplorer.Columns(0).OptionsColumn.AllowEdit = False
                trvExplorer.OptionsSelection.InvertSelection = True
            End If

            If Not e.Node Is Nothing Then
                ' Nodes under the root tagged "WF" are watch-folder nodes. DVNode takes the "Path"
                ' cell of the node that lost focus.
                If e.Node.RootNode.Tag = "WF" Then
                    DVNode = e.OldNode.Item("Path")

                    ' For a level-2 watch-folder node, the folder's property rows are reloaded
                    ' from watchfolderproperty, matched by the text in the node's first column.
                    If e.Node.Level = 2 Then 'Level 2:-"Profile property of watch Folder in case of multilevel watchfolder
                        Dim strXML As String = ""
                        Dim strFields, strValue, strLookTab As ArrayList
                        Dim strDataType, strLen, strDefault As ArrayList
                        Dim strLookInput, strLookOp As String

                        strFields = New ArrayList : strValue = New ArrayList
                        strDefault = New ArrayList : strLookTab = New ArrayList
                        strDataType = New ArrayList : strLen = New ArrayList
                        strLookInput = "" : strLookOp = ""
                        strFields.Add("ID")
                        strValue.Add(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "FFID"))
                        strDefault.Add(1)
                        strDataType.Add(SqlDbType.Char)
                        strLen.Add(10)
                        dtProp_WFServer.Rows.Clear()
                        ' Single quotes in the folder name are doubled before it is placed in the
                        ' SQL literal, so O'Neil becomes 'O''Neil'.
                        dtProp_WFServer = objDB.cmdDataTable("select * from watchfolderproperty where foldername='" & Replace(e.Node.Item(0).ToString, "'", "''") & "'")
                    End If
                Else
                    ' Leaving the watch-folder branch clears any loaded profile data set, so its
                    ' values are not kept while other nodes are focused.
                    If (Not ProfPropWF.dsFl_Prof Is Nothing) Then
                        ProfPropWF.dsFl_Prof.Clear()
                    End If

                End If
            End If

            MenuOnKeyUp(trvExplorer.FocusedNode, "E")
            ' When the text in column 1 of the focused node is at most 10 characters, the
            ' document/task toolbar is reset and the new-task button is disabled.
            If Not trvExplorer.FocusedNode(1) Is Nothing Then
                If trvExplorer.FocusedNode(1).ToString.Length <= 10 Then
                    SetDocumentTaskToolbar()
                    picNewTask.Enabled = False

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


#End Region

    'Notify icon menu 
    Public Sub NotifyIconMenu()
        Try
            ' Builds the tray popup for three connection states: 1 is connected, 2 is connection
            ' lost, and any other value is logged out. Each branch sets its items explicitly, so
            ' the visibility left over from the previous state is replaced.
            If strConnectMode = 1 Then
                popOpenConnect.Visibility = BarItemVisibility.Always

                popOpenConnect.Caption = "Open Docsvault" : popOpenConnect.Enabled = True
                popLogOut.Caption = "Logout" : popLogOut.Visibility = BarItemVisibility.Never
                popOption.Visibility = BarItemVisibility.Always : popViewAlerts.Visibility = BarItemVisibility.Always
                popServerName.Visibility = BarItemVisibility.Never

                ' The alerts item appears only when the tray icon's Tag is the string "Alert". A
                ' missing tag or any other value hides it.
                If dvNotify.Tag Is Nothing Then
                    popViewAlerts.Visibility = BarItemVisibility.Never
                ElseIf dvNotify.Tag = "Alert" Then
                    popViewAlerts.Visibility = BarItemVisibility.Always

                Else
                    popViewAlerts.Visibility = BarItemVisibility.Never
                End If

            ElseIf strConnectMode = 2 Then
                popOpenConnect.Caption = "Connect" : popOpenConnect.Visibility = BarItemVisibility.Always
                popLogOut.Visibility = BarItemVisibility.Never : popOption.Visibility = BarItemVisibility.Never : popServerName.Visibility = BarItemVisibility.Always : popViewAlerts.Visibility = BarItemVisibility.Never
            Else
                popLogOut.Caption = "Login" : popLogOut.Visibility = BarItemVisibility.Always : popServerName.Visibility = BarItemVisibility.Never : popOpenConnect.Visibility = BarItemVisibility.Never
                popOption.Visibility = BarItemVisibility.Never : popViewAlerts.Visibility = BarItemVisibility.Never
            End If
            ' The popup opens at the current mouse position, which is where the tray icon was
            ' clicked.
            PopupNotify.ShowPopup(MousePosition)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    'Notify icon double click event
    Private Sub dvNotify_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dvNotify.DoubleClick
        Try
            ' Double-clicking the tray icon follows the same connection states: it shows or
            ' activates the form when connected, retries the connection when it was lost, and
            ' otherwise logs in.
            If strConnectMode = 1 Then
                If Me.Visible = False Then
                    Me.Visible = True
                Else
                    Me.Activate()
                End If
            ElseIf strConnectMode = 2 Then
                connectionLost(False, False)
            Else
                ' If a login form is already open, it is restored and brought forward instead of a
                ' second one being opened.
                If objLogin Is Nothing Then
                    ' blnLOut is reset here, so only the first login after it was set passes True
                    ' as ServerLogin's first argument.
                    If blnLOut = True Then
                        blnLOut = False
                        If ServerLogin(True, True) Then
                            SocketLoadMain()
                        End If
                    Else
                        If ServerLogin(False, True) Then SocketLoadMain()
                    End If

                    ' Menus are rebuilt only if the login actually reached the connected state.
                    If strConnectMode = 1 Then
                        MenuSetting()
                    End If
                Else
                    objLogin.WindowState = FormWindowState.Normal
                    objLogin.Activate()
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    'Notify icon menu on mouse right click
    Public Sub dvNotify_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dvNotify.MouseUp
        Try
            ' Only the right button opens the popup; other buttons do nothing here.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                NotifyIconMenu()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
