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
        Try
            ' navigating using arrow keys
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Escape Or e.KeyCode = Keys.Return Then
                blnRename = False : trvExplorer.OptionsBehavior.Editable = False : trvExplorer.Columns(1).OptionsColumn.AllowEdit = False : trvExplorer.Columns(0).OptionsColumn.AllowEdit = False
            End If

            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
                FillTabPage()
                MenuOnKeyUp(trvExplorer.FocusedNode, "E")
            ElseIf e.KeyCode = Keys.Right Then
                trvExplorer.FocusedNode.Expanded = True
            ElseIf e.KeyCode = Keys.Left Then
                If trvExplorer.FocusedNode.Expanded = True Then
                    trvExplorer.FocusedNode.Expanded = False
                Else
                    If Not trvExplorer.FocusedNode.ParentNode Is Nothing Then
                        trvExplorer.SetFocusedNode(trvExplorer.FocusedNode.ParentNode)
                        FillTabPage()
                        MenuOnKeyUp(trvExplorer.FocusedNode, "E")
                    End If
                End If
            End If

            If e.KeyCode = Keys.Apps Then

                Dim tlvi As DevExpress.XtraTreeList.ViewInfo.TreeListViewInfo = trvExplorer.ViewInfo
                Dim rvi As DevExpress.XtraTreeList.ViewInfo.RowInfo = tlvi.RowsInfo(trvExplorer.FocusedNode)
                If Not rvi Is Nothing Then
                    trvExplorer_MouseUp(sender, New MouseEventArgs(MouseButtons.Right, 1, rvi.StateImageBounds.X + 10, rvi.Bounds.Y + 10, 0))
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#Region "Rename Treelist Node"

    Private Sub trvExplorer_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles trvExplorer.CellValueChanged
        Try
            If blnRename = True Then
                Dim strmesg, ar_strmesg(), folderid, strParentPath As String
                Dim i, j As Int16
                Dim obj As Object

                strmesg = tempnode.GetDisplayText(0)
                If strmesg.Trim = "" Then
                    trvExplorer.SetFocusedNode(tempnode)
                    trvExplorer.FocusedNode.SetValue(0, strOldObjName)
                    trvExplorer.OptionsBehavior.Editable = True
                    trvExplorer.Columns(1).OptionsColumn.AllowEdit = False
                    trvExplorer.Columns(0).OptionsColumn.AllowEdit = True
                    trvExplorer.OptionsSelection.InvertSelection = True
                    Exit Sub
                Else
                    If Checkstring(strmesg.Trim, "/\" & ":" & "*" & "?" & "<" & ">|" & "" & """") Or strmesg.ToString.Trim.StartsWith(".") Then
                        XtraMessageBox.Show(Message("A62") & vbCrLf & "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        trvExplorer.SetFocusedNode(tempnode)
                        trvExplorer.FocusedNode.SetValue(0, strOldObjName)
                        trvExplorer.OptionsBehavior.Editable = True
                        trvExplorer.Columns(1).OptionsColumn.AllowEdit = False
                        trvExplorer.Columns(0).OptionsColumn.AllowEdit = True
                        trvExplorer.OptionsSelection.InvertSelection = True
                        Exit Sub
                    Else
                        trvExplorer.SetFocusedNode(tempnode)
                        trvExplorer.OptionsBehavior.Editable = True
                        trvExplorer.Columns(1).OptionsColumn.AllowEdit = False
                        trvExplorer.Columns(0).OptionsColumn.AllowEdit = True
                        trvExplorer.OptionsSelection.InvertSelection = True
                        If strmesg.ToString.Trim.EndsWith(".") Then
                            strmesg = strmesg.ToString.TrimEnd(".")
                            trvExplorer.FocusedNode.SetValue(0, strmesg)
                        End If
                        obj = trvExplorer.FocusedNode.RootNode.Tag
                        If obj = "DV" Then 'Not Local Drive
                            If strOldObjName <> strmesg Then
                                strParentPath = GetPath(System.IO.Path.GetFileNameWithoutExtension(tempnode.GetDisplayText(1)), "N")
                                ar_strmesg = strParentPath.Split(">")
                                If (System.IO.Path.GetDirectoryName(ar_strmesg(1)) & "\" & strmesg.ToString).ToString.Length > 256 Then
                                    trvExplorer.SetFocusedNode(tempnode)
                                    trvExplorer.FocusedNode.SetValue(0, strOldObjName)
                                    trvExplorer.OptionsBehavior.Editable = True
                                    XtraMessageBox.Show(Message("A99"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                    Exit Sub
                                End If
                                If tempnode.GetDisplayText(1).Length = 10 Then 'Root Folder
                                    If objDB.cmdExecuteScalar("SELECT COUNT(*) FROM FOLDERSTRUCture WHERE (FOLDERHEADER IS NULL) AND FOLDERID <> '" & tempnode.GetDisplayText(1).ToString & "' AND UPPER(FOLDERNAME) = '" & Trim(tempnode.GetDisplayText(0).Replace("'", "''").ToUpper) & "'", False) > 0 Then 'False:=Docsvault 4.0 connection
                                        XtraMessageBox.Show(Message("A22") & tempnode.GetDisplayText(0) & " " & Message("A24"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                        trvExplorer.SetFocusedNode(tempnode)
                                        trvExplorer.FocusedNode.SetValue(0, strOldObjName)
                                        trvExplorer.OptionsBehavior.Editable = True
                                        Exit Sub
                                    End If
                                    trvExplorer.SetFocusedNode(tempnode)
                                    trvExplorer.FocusedNode.SetValue(0, Trim(Replace(strmesg, "'", "''")))
                                    trvExplorer.OptionsBehavior.Editable = False
                                    trvExplorer.Columns(1).OptionsColumn.AllowEdit = False
                                    trvExplorer.Columns(0).OptionsColumn.AllowEdit = False
                                    trvExplorer.OptionsSelection.InvertSelection = True
                                    objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FolderName ='" & Trim(strmesg.Replace("'", "''")) & "', FOLDERACCESSEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy hh:mm:ss") & "' where FOLDERID='" & tempnode.GetDisplayText(1).ToString & "'", Nothing, Nothing, Nothing, Nothing)
                                    blnRename = False

                                Else ' if child of root folder

                                    folderid = tempnode.GetDisplayText(1).Substring(tempnode.GetDisplayText(1).LastIndexOf("\") - 10, 10)
                                    If objDB.cmdExecuteScalar("Select count(*) from FOLDERSTRUCTURE where FOLDERHEADER='" & folderid.ToString & "' and UPPER(FOLDERNAME) ='" & Trim(tempnode.GetDisplayText(0).Replace("'", "''").ToUpper) & "' AND FOLDERDELETEFLAG ='N' and Folderid <> '" & System.IO.Path.GetFileName(tempnode.GetDisplayText(1)) & "'", False) > 0 Then 'False:=Docsvault 4.0 connection
                                        XtraMessageBox.Show(Message("A23") & " " & tempnode.GetDisplayText(0) & " " & Message("A24"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                        trvExplorer.SetFocusedNode(tempnode)
                                        trvExplorer.FocusedNode.SetValue(0, Trim(Replace(strmesg, "'", "''")))
                                        trvExplorer.OptionsBehavior.Editable = True
                                        If blnthumbnail <> True Then
                                            CType(objMain.gvActiveView, GridView).OptionsSelection.InvertSelection = True
                                        End If
                                        Exit Sub
                                    End If
                                    objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FolderName ='" & Trim(strmesg.Replace("'", "''")) & "', FOLDERACCESSEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy hh:mm:ss") & "'  where FOLDERID='" & System.IO.Path.GetFileName(tempnode.GetDisplayText(1)) & "'", Nothing, Nothing, Nothing, Nothing)
                                    blnRename = False
                                End If

                                For i = 0 To tcmain.TabPages.Count - 1
                                    ' Rename tab Name              
                                    If tcmain.TabPages.Item(i).Tag = tempnode.GetDisplayText(1) Then
                                        tcmain.TabPages.Item(i).Text = strmesg
                                    End If


                                    If tcmain.TabPages.Item(i).Tag = System.IO.Path.GetDirectoryName(tempnode.GetDisplayText(0)) Then
                                        EditHashTable(System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(tempnode.GetDisplayText(0))), True)
                                    End If

                                    ' Rename tab Path
                                    If tcmain.TabPages.Item(i).Tag = "DV" Or tcmain.TabPages.Item(i).Tag = System.IO.Path.GetDirectoryName(tempnode.GetDisplayText(1)) Then
                                        For j = 0 To gvActiveView.RowCount - 1
                                            If Not IsDBNull(gvActiveView.GetRowCellValue(j, "Path")) Then
                                                If gvActiveView.GetRowCellValue(j, "Path") = tempnode.GetDisplayText(1) Then
                                                    gvActiveView.SetRowCellValue(j, "Name", Trim(Replace(strmesg, "'", "''")))
                                                End If
                                            End If
                                        Next
                                    End If
                                Next

                                EditHashTable(System.IO.Path.GetFileName(trvExplorer.FocusedNode.ParentNode.Item(1).ToString), True)
                                trvExplorer.SetFocusedNode(preNode)
                            End If
                        ElseIf obj = "LC" Then
                            Dim strOldpath, strNewPath As String
                            strOldpath = trvExplorer.FocusedNode.Item("Path")
                            strNewPath = System.IO.Path.GetDirectoryName(strOldpath) & "\" & strmesg
                            System.IO.Directory.Move(strOldpath, strNewPath)
                            trvExplorer.FocusedNode.Item("Path") = strNewPath
                            RenameTreeListNodes(trvExplorer.FocusedNode, strOldpath, strNewPath)
                            For i = 0 To tcmain.TabPages.Count - 1
                                If tcmain.TabPages.Item(i).Tag.ToString.StartsWith("<") = False Then
                                    If tcmain.TabPages.Item(i).Tag = strOldpath Then
                                        tcmain.TabPages.Item(i).Text = Trim(Replace(strmesg, "'", "''"))
                                        tcmain.TabPages.Item(i).Tag = strNewPath
                                        Exit For
                                    Else
                                        If InStr(tcmain.TabPages.Item(i).Tag, strOldpath) > 0 Then tcmain.TabPages.Item(i).Tag = Replace(tcmain.TabPages.Item(i).Tag, strOldpath, strNewPath)
                                    End If
                                End If
                            Next
                            trvExplorer.FocusedNode.SetValue(0, Trim(Replace(strmesg, "'", "''")))
                        End If
                        trvExplorer.OptionsBehavior.Editable = False
                        trvExplorer.Columns(1).OptionsColumn.AllowEdit = False
                        trvExplorer.Columns(0).OptionsColumn.AllowEdit = False
                        trvExplorer.OptionsSelection.InvertSelection = True
                    End If
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    'Rename Treelist nodes
    Function RenameTreeListNodes(ByVal parentNode As TreeListNode, ByVal strOldPath As String, ByVal strNewPath As String)
        Try
            If parentNode Is Nothing = False Then
                Dim childNode As TreeListNode
                For Each childNode In parentNode.Nodes
                    childNode.Item("Path") = Replace(childNode.Item("Path"), strOldPath, strNewPath)
                    RenameTreeListNodes(childNode, strOldPath, strNewPath)
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function
#End Region

#Region "Treelist Focused node changed Case of DVNode : (WF / DV) "

    Private Sub trvExplorer_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles trvExplorer.FocusedNodeChanged
        Try
            If blnLogOut = True Then Exit Sub
            If blnRename = True Then
                blnRename = False            'Added false after rename complete on 20-Sep-10
                trvExplorer.OptionsBehavior.Editable = False : trvExplorer.Columns(1).OptionsColumn.AllowEdit = False : trvExplorer.Columns(0).OptionsColumn.AllowEdit = False
                trvExplorer.OptionsSelection.InvertSelection = True
            End If

            If Not e.Node Is Nothing Then
                If e.Node.RootNode.Tag = "WF" Then
                    DVNode = e.OldNode.Item("Path")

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
                        dtProp_WFServer = objDB.cmdDataTable("select * from watchfolderproperty where foldername='" & Replace(e.Node.Item(0).ToString, "'", "''") & "'")
                    End If
                Else
                    If (Not ProfPropWF.dsFl_Prof Is Nothing) Then
                        ProfPropWF.dsFl_Prof.Clear()
                    End If

                End If
            End If

            MenuOnKeyUp(trvExplorer.FocusedNode, "E")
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
            If strConnectMode = 1 Then
                popOpenConnect.Visibility = BarItemVisibility.Always

                popOpenConnect.Caption = "Open Docsvault" : popOpenConnect.Enabled = True
                popLogOut.Caption = "Logout" : popLogOut.Visibility = BarItemVisibility.Never
                popOption.Visibility = BarItemVisibility.Always : popViewAlerts.Visibility = BarItemVisibility.Always
                popServerName.Visibility = BarItemVisibility.Never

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
            PopupNotify.ShowPopup(MousePosition)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    'Notify icon double click event
    Private Sub dvNotify_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dvNotify.DoubleClick
        Try
            If strConnectMode = 1 Then
                If Me.Visible = False Then
                    Me.Visible = True
                Else
                    Me.Activate()
                End If
            ElseIf strConnectMode = 2 Then
                connectionLost(False, False)
            Else
                If objLogin Is Nothing Then
                    If blnLOut = True Then
                        blnLOut = False
                        If ServerLogin(True, True) Then
                            SocketLoadMain()
                        End If
                    Else
                        If ServerLogin(False, True) Then SocketLoadMain()
                    End If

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
