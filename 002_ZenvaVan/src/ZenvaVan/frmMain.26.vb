' Mails the selected grid items as attachments, opens grid or tree items in a tab page, and syncs
' the explorer tree with the grid. The mail path exports each selected item into a temp folder. It
' then adds the files to a MAPI message and sends it. When MAPI reports codes 32011 or 32002, it
' falls back to an Outlook draft built from that same folder. The tab handlers first focus the
' matching tree node, then select a tab page and call FillTabPage. MenuOnKeyUp then runs on the
' focused node.
Imports System.IO

Imports System.Runtime.InteropServices
Imports GalbeRio.ModMain
Imports OpenDialog
Imports System.Runtime.InteropServices.Marshal
Imports DevExpress.XtraEditors.Filtering
Imports TaskScheduler
Imports System.Windows.Forms
Imports System.Reflection
Imports System.Drawing

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declare Variables.."
#End Region
    ''' <summary>
    ''' Each selected row becomes one attachment on a single composed message. The progress form's
    ''' maximum equals the number of selected rows, and the bar steps once per row. Skipped shortcut
    ''' rows do not step it, so it may stop short.
    ''' </summary>
    Private Sub popEmailasAttchment_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popEmailasAttchment.ItemClick, mnuEmail.ItemClick, popEmailTo.ItemClick
        Dim Rows As Integer
        Dim Path, strAttachFile As String
        Dim pbForm As frmProgress
        Try
            Dim pInfo As DirectoryInfo
            Dim File() As FileInfo
            ' The folder is deleted and recreated on every run, so older exports never end up
            ' attached to the new message.
            Path = System.IO.Path.GetTempPath & "Melranex\Email_Attach"
            If Directory.Exists(Path) Then
                Directory.Delete(Path, True)
                Directory.CreateDirectory(Path)
            Else
                Directory.CreateDirectory(Path)
            End If
            pInfo = New DirectoryInfo(Path)
            pInfo.Attributes = FileAttributes.Normal
            File = pInfo.GetFiles
            For Rows = 0 To File.Length - 1
                File(Rows).Delete()
            Next
            pbForm = New frmProgress(False) 'False for No Cancel OPtion
            pbForm.Owner = Me
            pbForm.lblMsg.Text = "Exporting..."
            pbForm.pbcFile.Properties.Maximum = gvActiveView.GetSelectedRows.Length
            pbForm.Show()
            Dim rowhandle() As Integer

            rowhandle = gvActiveView.GetSelectedRows
            If rowhandle Is Nothing Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A307"), strDVTitleClient)
                Exit Sub
            End If
            Try
                AxMAPISession1.DownLoadMail = False
                AxMAPISession1.LogonUI = True
                ' If sign-on fails, the error is logged and the method leaves early. The Finally
                ' block still closes the progress form.
                AxMAPISession1.SignOn()
                Application.DoEvents()
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
                Exit Sub
            End Try
            With Me.AxMAPIMessages1
                .SessionID = AxMAPISession1.SessionID
                .Compose()
            End With

            ' Shared state holding the file handler used for the exports below.
            objclsFile = New clsFile(Nothing, Nothing)
            For Rows = 0 To rowhandle.Length - 1
                Dim FlgFolder As Boolean = False

                If gvActiveView.GetRowCellValue(rowhandle(Rows), "Name").ToString.ToLower.EndsWith(".lnk") Then
                    Continue For
                End If

                ' GetPath's result is split on ">". The second part supplies the attachment's file
                ' name. For example, "A>B.doc" attaches Path\B.doc.
                Dim strFilepath() As String = GetPath((gvActiveView.GetDataRow(rowhandle(Rows)))("ID"), "N").Split(">")

                ' The attachment slot follows the attachments already added.
                AxMAPIMessages1.AttachmentIndex = AxMAPIMessages1.AttachmentCount
                If trvExplorer.FocusedNode.RootNode.Tag <> "LC" Then
                    strAttachFile = Path & "\" & System.IO.Path.GetFileName((strFilepath(1)))
                    ' Shrinks the array to its first element, so Export receives only the part
                    ' before ">", such as "A" in the example above.
                    ReDim Preserve strFilepath(0)

                    If clsFile.Export(strFilepath, Path, True) Then
                        AxMAPIMessages1.AttachmentPathName = strAttachFile
                    Else
                        ' A failed export leaves without sending anything. The Finally block then
                        ' signs off and closes the progress form.
                        Exit Sub
                    End If
                Else
                    ' Items under an "LC" root are attached from their Path column as they are,
                    ' with nothing exported first.
                    AxMAPIMessages1.AttachmentPathName = gvActiveView.GetRowCellValue(rowhandle(Rows), "Path")
                End If
                pbForm.pbcFile.Increment(1)
                pbForm.pbcFile.Update()
            Next
            pbForm.Close()
            ' Send is called only after every row has been processed and the progress form is
            ' closed.
            AxMAPIMessages1.Send(1)

        Catch ex As Exception
            ' Error 5 is rethrown, and codes 32011 and 32002 switch to an Outlook draft. Any other
            ' error except a cancelled send (32001) is logged and shown.
            If Err.Number = 5 Then
                Throw ex
            ElseIf Err.Number = 32011 Or Err.Number = 32002 Then
                'Because of missing application at local user..

                Dim outlookApplication As Microsoft.Office.Interop.Outlook.Application

                Try
                    ' Creating the Outlook object fails when Outlook cannot be started. The user
                    ' then sees message A153 and no draft is made.
                    outlookApplication = New Microsoft.Office.Interop.Outlook.ApplicationClass()
                Catch exx As Exception
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A153"), "Email As Attachment")
                    Exit Sub
                End Try
                Dim mailItem1 As Microsoft.Office.Interop.Outlook.MailItem
                mailItem1 = outlookApplication.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
                ' The fallback attaches every file in the export folder, so recreating the folder
                ' at the start limits this to the current run's exports.
                Dim dirInfo As DirectoryInfo = New DirectoryInfo(Path)
                Dim filee As FileInfo()
                filee = dirInfo.GetFiles()
                For i = 0 To filee.Length - 1
                    mailItem1.Attachments.Add(filee(i).FullName)

                Next
                ' Display opens the draft for the user to send, rather than sending it from code.
                mailItem1.Display()

            ElseIf Err.Number <> 32001 Then
                WriteLog(ex.ToString)
                DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Email As Attachment")
            End If
        Finally
            ' A session ID of zero means sign-on never completed, so there is no session to sign
            ' off.
            If AxMAPISession1.SessionID <> 0 Then
                AxMAPISession1.SignOff()
            End If
            OptimizeMemory()
            If pbForm Is Nothing = False Then
                pbForm.Close() 'End Progress Bar
                pbForm.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Finds the tree node whose Path matches the focused grid row. With blnFlg set, it returns the
    ''' node and leaves focus alone. Otherwise it focuses that node, and the function result is
    ''' Nothing. If no node matches by field value, it searches the children of the focused node
    ''' instead.
    ''' </summary>
    Public Function FindNodeTreeview(Optional ByVal blnFlg As Boolean = False) As Object
        Try
            Dim Path As String
            Path = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns.Item("Path").FieldName)
            If blnFlg Then
                Dim strNode As DevExpress.XtraTreeList.Nodes.TreeListNode = trvExplorer.FindNodeByFieldValue("Path", Path)
                If strNode Is Nothing = False Then
                    Return strNode
                Else
                    Return findChildNodes(trvExplorer.FocusedNode, Path)
                End If
            Else
                Dim strNode As DevExpress.XtraTreeList.Nodes.TreeListNode = trvExplorer.FindNodeByFieldValue("Path", Path)
                If strNode Is Nothing = False Then
                    trvExplorer.SetFocusedNode(strNode)
                Else
                    trvExplorer.SetFocusedNode(findChildNodes(trvExplorer.FocusedNode, Path))
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Expands fnode, then compares column 1 of each child of the tree's focused node with strPath
    ''' using StrComp. It returns the first exact match. It returns Nothing when nothing matches or
    ''' an error is caught.
    ''' </summary>
    Public Function findChildNodes(ByVal fnode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal strPath As String) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            fnode.Expanded = True
            For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In trvExplorer.FocusedNode.Nodes
                If StrComp(n(1).ToString, strPath) = 0 Then
                    Return n 'Return Node
                End If
            Next

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Function
    Private Sub popOpenNewtabTree_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popOpenNewtabTree.ItemClick
        Try
            ' If selectTabPage returns False, the last tab page is selected, and FillTabPage then
            ' fills whichever page is current.
            If selectTabPage(trvExplorer.FocusedNode("Path")) = False Then
                Me.tcmain.SelectedTabPage = Me.tcmain.TabPages(Me.tcmain.TabPages.Count - 1)
            End If
            FillTabPage()
            MenuOnKeyUp(trvExplorer.FocusedNode, "E")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub popOpenNewTabGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popOpenNewTabGrid.ItemClick, mnuOpenNewTab.ItemClick
        Try
            ' In a search tab, only rows whose Tag is "b" are opened. All other rows fall through
            ' to MenuOnKeyUp alone.
            If Me.tcmain.SelectedTabPage.Tag = "<Search>" Then
                If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Tag")) = "b" Then
                    blnSearchThread = True
                    Dim strPath As String = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Path"))
                    Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode = trvExplorer.FindNodeByFieldValue("Path", strPath)
                    ' The tree fills folders lazily, so a search result's node may not exist yet.
                    ' Each parent segment is looked up in turn, and any folder with no children is
                    ' filled. For "X\Y\Z", "X" and then "X\Y" are looked up and filled before
                    ' "X\Y\Z" is searched again.
                    If Node Is Nothing = True Then
                        Try
                            Dim arr() As String = strPath.Split("\")
                            Dim tmpNode As DevExpress.XtraTreeList.Nodes.TreeListNode
                            For i = 0 To arr.Length - 2
                                If i = 0 Then
                                    tmpNode = trvExplorer.FindNodeByFieldValue("Path", arr(i))
                                Else
                                    ' Each step builds the next path from the node found before
                                    ' it, so every segment depends on the previous lookup
                                    ' succeeding.
                                    tmpNode = trvExplorer.FindNodeByFieldValue("Path", tmpNode("Path") & "\" & arr(i))
                                End If
                                If tmpNode.FirstNode Is Nothing = True Then
                                    Call clsTree.FillFolder(tmpNode)
                                End If
                            Next
                            Node = trvExplorer.FindNodeByFieldValue("Path", strPath)
                        Catch ex As Exception
                        End Try
                    End If
                    If Node Is Nothing = False Then
                        trvExplorer.SetFocusedNode(Node)
                        If selectTabPage(strPath) = False Then
                            Me.tcmain.SelectedTabPage = Me.tcmain.TabPages(Me.tcmain.TabPages.Count - 1)
                        End If
                        setModuleContext("Explorer")
                        FillTabPage()
                    End If
                End If
            Else
                ' Outside a search tab, the tree is synced to the grid row and the last tab page
                ' is always selected, whatever tab held the item.
                FindNodeTreeview()
                Me.tcmain.SelectedTabPage = Me.tcmain.TabPages(Me.tcmain.TabPages.Count - 1)
                FillTabPage()
            End If
            MenuOnKeyUp(trvExplorer.FocusedNode, "E")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub frmOpVault_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles frmOpVault.NewCabinetFolder
        Try
            ' Forwards the new cabinet or folder event with the third argument set to True. Errors
            ' here are shown but not logged.
            NewCabinetFolder(blnIsFolder, strpath, True)

        Catch ex As Exception
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub PopupTreeList_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles PopupTreeList.Popup

        Try
            ' Nothing in this handler re-enables Properties when the node is not "DV", so the
            ' disabled state remains for later popups.
            If trvExplorer.FocusedNode.Tag = "DV" Then
                popPropertiesTree.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error) Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
