' Drives the import dialog's navigation, folder list and new-folder workflow. Nav-bar links focus
' a tree node and then run the tree's click handler, while key and focus events on the list view
' manage selection, the OK button and a saved selection in arrSelectedItems that lvdrfl_LostFocus
' fills and SetDefaultColor clears. Creating a folder takes two steps: btnNew_Click adds a
' placeholder item, picks a name and stores a sibling path in strdrname, then
' lvdrfl_AfterLabelEdit checks the typed name and creates the directory. GetIconIDX caches icons
' by key in IconArrayMain alongside imgMainList and iconCombo, and ListViewComparer orders list
' rows by one column.
Imports System.IO
Imports System.ComponentModel
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports System.Management
Partial Public Class frmImport
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Focuses the My Computer node and runs the tree's click handler as though that node had been
    ''' clicked.
    ''' </summary>
    Private Sub navMyComp_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles navMyComp.LinkClicked
        trvDir.FocusedNode = ndMyComp
        trvdir_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Same pattern as navMyComp_LinkClicked, but for the network node.
    ''' </summary>
    Private Sub navNetwork_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles navNetwork.LinkClicked

        trvDir.FocusedNode = ndMyNetwork
        trvdir_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Same pattern as navMyComp_LinkClicked, but for the documents node.
    ''' </summary>
    Private Sub navMyDoc_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles navMyDoc.LinkClicked


        trvDir.FocusedNode = ndMyDoc
        trvdir_Click(sender, e)

    End Sub
    ''' <summary>
    ''' Returns True when the file can be opened for reading with a read lock and closed again. If
    ''' the open throws and the file exists, the handler below runs, and the function then returns
    ''' the Boolean default, False.
    ''' </summary>
    Private Function CheckOpen(ByVal path As String) As Boolean
        Dim File As Integer
        Try
            File = FreeFile()
            FileOpen(File, path, OpenMode.Random, OpenAccess.Read, OpenShare.LockRead)
            ' FileClose takes an array of file numbers, so the single handle is wrapped in a
            ' one-element array.
            Dim temp(0) As Integer
            temp(0) = File
            FileClose(temp)
            Return True
        Catch ex As Exception
            If System.IO.File.Exists(path) Then
                ' The file is launched and the started program's own main window is asked to
                ' close; no other window is touched.
                Dim objProc As Process = Process.Start(path)
                If objProc IsNot Nothing Then objProc.CloseMainWindow()
                Application.DoEvents()
            End If

        End Try
    End Function

    ''' <summary>
    ''' Clicking the nav bar hides the folder tree and forgets any pending new-folder path set by
    ''' btnNew_Click.
    ''' </summary>
    Private Sub NavBarControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NavBarControl1.Click

        trvDir.Visible = False
        strNewFolderPath = ""

    End Sub
    ''' <summary>
    ''' Appends a key to IconArrayMain without adding an image or combo entry.
    ''' </summary>
    Private Sub Extension_ArrayList(ByVal ext As String)
        IconArrayMain.Add(ext)
    End Sub
    ''' <summary>
    ''' Looks up an icon key in IconArrayMain and returns its position. On a miss, it adds the icon,
    ''' a combo item and the key. For "DR" the key is the path in str rather than the code. Example:
    ''' with an empty cache, "MC" adds the drive icon as a bitmap and a combo item pointing at the
    ''' last image, stores "MC", and returns 0.
    ''' </summary>
    Private Function GetIconIDX(ByVal ext As String, Optional ByVal str As String = "") As Integer
        Try
            If ext = "DR" Then
                nidx = IconArrayMain.IndexOf(str)
            Else
                nidx = IconArrayMain.IndexOf(ext)
            End If

            ' A miss loads the matching icon. For a code with no case here, no image is added, but
            ' the combo item and key below are still appended.
            If nidx = -1 Then
                Select Case ext
                    Case "DT"
                        Me.imgMainList.Images.Add(GetSpecialIcon(CSIDL.DESKTOP, True))
                    Case "MC"
                        Me.imgMainList.Images.Add(GetSpecialIcon(CSIDL.DRIVES, True).ToBitmap)
                    Case "MN"
                        Me.imgMainList.Images.Add(GetSpecialIcon(CSIDL.NETWORK, True))
                    Case "MD"
                        Me.imgMainList.Images.Add(Me.imglstMain.Images.Item(12))
                    Case "FD"
                        ' Folders return index 0 directly and never add to the cache.
                        Return 0
                    Case "EN"

                        Me.imgMainList.Images.Add(GetSpecialIcon(CSIDL.NETHOOD, True))
                    Case "CMe"
                        Me.imgMainList.Images.Add(GetDefaultIcon("::{208D2C60-3AEA-1069-A2D7-08002B30309D}", True))

                    ' Drive entries are cached under their path, so each drive gets its own icon
                    ' slot. The method returns early because the key differs from ext.
                    Case "DR"
                        Me.imgMainList.Images.Add(GetDefaultIcon(str, True))
                        iconCombo.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", imgMainList.Images.Count - 1, imgMainList.Images.Count - 1)})
                        IconArrayMain.Add(str)
                        nidx = IconArrayMain.IndexOf(str)
                        Return nidx

                End Select
                iconCombo.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", imgMainList.Images.Count - 1, imgMainList.Images.Count - 1)})
                IconArrayMain.Add(ext)
                nidx = IconArrayMain.IndexOf(ext)


            End If
            ' If an exception is caught, the Integer default of 0 is returned instead.
            Return nidx
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Keys and combo items are cleared together, so neither carries into the next use of the
    ''' dialog. imgMainList itself is not cleared here.
    ''' </summary>
    Private Sub frmImport_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        IconArrayMain.Clear()
        iconCombo.Items.Clear()

    End Sub
    ''' <summary>
    ''' Handles keyboard navigation in the file list: arrow keys, Enter, Ctrl+A, Up/Down and
    ''' Backspace each have their own branch below.
    ''' </summary>
    Private Sub lvdrfl_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvdrfl.KeyUp
        Try

            Dim I As Short, j As Integer
            blnCtrlKeyPresed = False
            ' Arrow keys drop the grey selection saved by lvdrfl_LostFocus, except when the list
            ' is empty or holds a single selected item.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then
                If lvdrfl.Items.Count = 0 Then Exit Sub
                If lvdrfl.Items(0).Selected = True And lvdrfl.Items.Count = 1 Then Exit Sub

                SetDefaultColor()
                arrSelectedItems = Nothing
            End If

            ' blnDelPress is set by lvdrfl_AfterLabelEdit, so the Enter that commits a rename is
            ' not also treated as opening the selection. The flag is cleared right after.
            If e.KeyCode = Keys.Enter And blnDelPress = False Then
                SetFolders()
            End If

            blnDelPress = False
            ' Ctrl+A selects items in order until it meets a My Computer or network entry. At that
            ' point it disables OK and stops, leaving later items unselected.
            If e.Control = True And e.KeyCode = Keys.A Then
                For I = 0 To lvdrfl.Items.Count - 1
                    If lvdrfl.Items(I).Tag = "MC" Or lvdrfl.Items(I).Tag = "MN" Then
                        btnOk.Enabled = False
                        Exit For
                    Else
                        lvdrfl.Items(I).Selected = True
                        btnOk.Enabled = True
                    End If
                Next I

            End If
            ' Only the first selected item decides whether OK is enabled. It stays disabled for
            ' computer or network entries, or when the combo or focused tree node points at such a
            ' location.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
                For j = 0 To lvdrfl.Items.Count - 1
                    If lvdrfl.Items(j).Selected = True Then
                        If lvdrfl.Items(j).Tag = "MC" Or lvdrfl.Items(j).Tag = "MN" Or imgcmbDir.Text = "My Computer" Or trvDir.FocusedNode.Tag = "MN" Or trvDir.FocusedNode.Tag = "EN" Or trvDir.FocusedNode.Tag = "MWN" Then
                            btnOk.Enabled = False
                        Else
                            btnOk.Enabled = True
                        End If
                        Exit For
                    End If
                Next
            End If

            If e.KeyCode = Keys.Back Then
                If btnUp.Enabled = True Then
                    btnUp_Click(sender, e)
                End If
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Commits the name typed into the placeholder created by btnNew_Click by creating the folder
    ''' on disk. Invalid, duplicate or blank names cancel the edit and reopen the editor.
    ''' </summary>
    Private Sub lvdrfl_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles lvdrfl.AfterLabelEdit


        Try
            Dim i As Int16
            Dim StrLabel As String

            arrSelectedItems = Nothing
            ' A Nothing label means the default name was kept. The folder is then created as
            ' strnew, unless another item already has that name.
            If e.Label Is Nothing Then

                ' The loop stops at Count - 2 so the new item, which is last, is not compared
                ' against itself.
                For i = 0 To lvdrfl.Items.Count - 2
                    If lvdrfl.Items(i).Text.ToLower = strnew.ToLower Then
                        Exit Sub
                    End If
                Next i
                ' strdrname holds a sibling's full path. Keeping everything up to its last
                ' backslash gives the parent folder. Example: "C:\Data\Docs" becomes "C:\Data\",
                ' so the folder "C:\Data\New Folder" is created.
                strdrname = strdrname.Substring(0, strdrname.LastIndexOf("\") + 1)
                Directory.CreateDirectory(strdrname & strnew)
                ' The new item's tag is set to its full path while item 0 is briefly selected.
                ' Item 0's original selection state is restored afterwards.
                If lvdrfl.Items.Item(0).Selected = False Then
                    lvdrfl.Items.Item(0).Selected = True
                    lvdrfl.Items(e.Item).Tag = strdrname & strnew
                    lvdrfl.Items.Item(0).Selected = False
                Else
                    lvdrfl.Items(e.Item).Tag = strdrname & strnew
                End If
                lvdrfl.LabelEdit = False
                blnDelPress = True
                Exit Sub
            End If

            StrLabel = e.Label.Trim

            blnEditLable = True
            If CheckString(StrLabel, "\/:*?|<>""") = True Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, "\/:*?<>|"" " & Message("A5"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.CancelEdit = True
                lvdrfl.FocusedItem.BeginEdit()
                Exit Sub
            End If
            For i = 0 To lvdrfl.Items.Count - 2
                If lvdrfl.Items(i).Text.ToLower = StrLabel.ToLower Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Folder " & Message("A4") & Message("A7"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Application.DoEvents()
                    e.CancelEdit = True
                    lvdrfl.FocusedItem.BeginEdit()
                    Exit Sub
                End If
            Next
            If StrLabel.Trim = "" Then
                Application.DoEvents()
                e.CancelEdit = True
                lvdrfl.FocusedItem.BeginEdit()
                Exit Sub
            End If
            strdrname = strdrname.Substring(0, strdrname.LastIndexOf("\") + 1)
            Directory.CreateDirectory(strdrname & StrLabel)
            lvdrfl.Items(e.Item).Tag = strdrname & StrLabel
            lvdrfl.LabelEdit = False
            blnDelPress = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Starts creating a new folder by appending an editable placeholder item to the list. The
    ''' directory itself is only created in lvdrfl_AfterLabelEdit.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click

        Try
            Dim drivepath As String
            Dim strcount As Integer
            ' Under My Computer, the drive letter from the focused node is checked through WMI.
            ' For DriveType 5, a warning is shown and no placeholder is added.
            If trvDir.FocusedNode.Tag = "MC" Then
                drivepath = trvDir.FocusedNode.Item(0)
                Dim lblTooltip As New Label
                Dim objFSO As New ManagementObject("win32_logicaldisk.deviceid='" & drivepath.Substring(0, 2) & "'")
                objFSO.Get()

                Dim strDriveType As String = objFSO.Item("DriveType").ToString()
                If strDriveType = 5 Then
                    lblTooltip.Text = "Unable to create the folder  'New Folder'" & vbCrLf & vbCrLf & "Access is denied"
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A8"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If


            End If
            lvdrfl.Select()
            arrSelectedItems = Nothing
            lvdrfl.LabelEdit = True
            trvDir.Visible = False

            ' Counts existing names starting with "new folder", ignoring case. Example: "New
            ' Folder" and "New Folder(1)" give 2, so the name becomes "New Folder(2)".
            For Idir As Integer = 0 To lvdrfl.Items.Count - 1
                If lvdrfl.Items(Idir).Text.ToLower.StartsWith("new folder") Then
                    strcount += 1
                End If
            Next

            If strcount > 0 Then
                strnew = "New Folder(" & strcount & ")"
            Else
                strnew = "New Folder"
            End If
            ' Joins the focused node's path column and the name, adding a backslash only when the
            ' path lacks one.
            If Not trvDir.FocusedNode(1).ToString.EndsWith("\") Then
                strNewFolderPath = trvDir.FocusedNode(1).ToString & "\" & strnew
            Else
                strNewFolderPath = trvDir.FocusedNode(1).ToString & strnew
            End If
            If Len(strnew) > 0 Then
                blnNewFolderCreated = True
                strNewFolderName = strnew
            End If

            ' Clears the highlight on the previously tracked item. Index 0 is not affected by this
            ' check.
            If ItemNo > 0 Then
                lvdrfl.Items(ItemNo).BackColor = Color.White
                lvdrfl.Items(ItemNo).Selected = False
            End If
            arrSelectedItems = Nothing
            Dim item As New ListViewItem(strnew)
            item.ImageIndex = 0
            item.Tag = strnew
            item.SubItems.Add("")
            item.SubItems.Add("File Folder")
            item.SubItems.Add(Now.ToString)
            lvdrfl.Items.Add(item)
            ' strdrname takes the tag of the item just before the placeholder.
            ' lvdrfl_AfterLabelEdit later trims it to its parent folder. When the placeholder is
            ' the only item, Node1's tag is used instead.
            If lvdrfl.Items.Count > 1 Then
                strdrname = lvdrfl.Items(lvdrfl.Items.Count - 2).Tag
                lvdrfl.Items(lvdrfl.Items.Count - 1).BeginEdit()
                lvdrfl.Items(lvdrfl.Items.Count - 1).Text = strnew
            Else
                strdrname = Node1.Tag
                lvdrfl.Items(lvdrfl.Items.Count - 1).BeginEdit()

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Focus landing on the nav bar control is passed to the bar through navDesktop, with tab stops
    ''' enabled so it can be reached by keyboard.
    ''' </summary>
    Private Sub NavBarControl1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NavBarControl1.GotFocus
        navDesktop.NavBar.TabStop = True
        navDesktop.NavBar.Focus()

    End Sub

    ''' <summary>
    ''' Saves the selected indices and paints them silver, so the selection stays visible while the
    ''' list is unfocused. SetDefaultColor undoes this.
    ''' </summary>
    Private Sub lvdrfl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvdrfl.LostFocus
        Try
            Dim i As Integer
            If lvdrfl.SelectedItems.Count > 0 Then

                arrSelectedItems = Nothing
                arrSelectedItems = New ArrayList
                For i = 0 To lvdrfl.SelectedItems.Count - 1
                    lvdrfl.SelectedItems(i).BackColor = Color.Silver
                    arrSelectedItems.Add(lvdrfl.SelectedItems(i).Index)
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Repaints items white and deselects them. It works from arrSelectedItems, or from item 0 when
    ''' the list has exactly one item. Callers reset arrSelectedItems themselves.
    ''' </summary>
    Public Sub SetDefaultColor()

        Try

            If lvdrfl.Items.Count = 1 Then
                If lvdrfl.Items(0).Selected = True Then
                    lvdrfl.SelectedItems(0).BackColor = Color.White
                    lvdrfl.SelectedItems(0).Selected = False
                End If
                Exit Sub
            End If

            If arrSelectedItems IsNot Nothing Then

                If arrSelectedItems.Count = 1 Then

                    lvdrfl.Items.Item(arrSelectedItems(0)).BackColor = Color.White
                    lvdrfl.Items.Item(arrSelectedItems(0)).Selected = False

                ElseIf arrSelectedItems.Count > 0 Then
                    Dim i As Long
                    Dim j As Long
                    j = 0
                    i = 0

                    ' Walks the saved indices from 0 and stops once the counter reaches the list's
                    ' count. Every saved index is therefore visited once.
                    While arrSelectedItems.Count <> 0
                        lvdrfl.Items.Item(arrSelectedItems(j)).BackColor = Color.White
                        lvdrfl.Items.Item(arrSelectedItems(j)).Selected = False
                        j += 1
                        i += 1
                        If i = arrSelectedItems.Count Then
                            Exit While
                        End If
                    End While
                End If
            End If

        Catch ex As Exception
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Records Ctrl and Shift presses in flags. lvdrfl_KeyUp clears the Ctrl flag on the next key
    ''' release.
    ''' </summary>
    Private Sub lvdrfl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvdrfl.KeyDown
        Try
            If e.KeyCode = Keys.ControlKey Then
                blnCtrlKeyPresed = True
            End If
            If e.KeyCode = Keys.ShiftKey Then
                blnShiftKeyPressed = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.Message)
            End If
        End Try


    End Sub


    ''' <summary>
    ''' Sorts list rows by one column in the given order. The size column, number 1, is compared as
    ''' numbers and every other column as text.
    ''' </summary>
    Public Class ListViewComparer
        Implements IComparer

        Private m_ColumnNumber As Integer
        Private m_SortOrder As SortOrder

        Public Sub New(ByVal column_number As Integer, _
         ByVal sort_order As SortOrder)
            m_ColumnNumber = column_number
            m_SortOrder = sort_order
        End Sub

        ' Compare the items in the appropriate column
        ' for objects x and y.
        Public Function Compare(ByVal x As Object, _
         ByVal y As Object) As Integer _
         Implements System.Collections.IComparer.Compare
            ' Get the ListViewItem objects.
            Dim item_x As ListViewItem = CType(x, ListViewItem)
            Dim item_y As ListViewItem = CType(y, ListViewItem)

            ' Get the sub-item values.
            Dim string_x As String
            ' Rows with too few sub-items compare as an empty string.
            If item_x.SubItems.Count <= m_ColumnNumber Then
                string_x = ""
            Else
                string_x = item_x.SubItems(m_ColumnNumber).Text
            End If

            Dim string_y As String
            If item_y.SubItems.Count <= m_ColumnNumber Then
                string_y = ""
            Else
                string_y = item_y.SubItems(m_ColumnNumber).Text
            End If

            ' For the size column, the last three characters are removed when the text contains
            ' "KB". Example: "250 KB" becomes "250", which Val reads as 250.
            If m_ColumnNumber = 1 AndAlso InStr(string_x, "KB") > 0 Then
                string_x = item_x.SubItems(m_ColumnNumber).Text.Substring(0, item_x.SubItems(m_ColumnNumber).Text.Length - 3)
            End If
            If m_ColumnNumber = 1 AndAlso InStr(string_y, "KB") > 0 Then
                string_y = item_y.SubItems(m_ColumnNumber).Text.Substring(0, item_y.SubItems(m_ColumnNumber).Text.Length - 3)
            End If

            ' Compare them.
            If m_SortOrder = SortOrder.Ascending Then
                If m_ColumnNumber = 1 Then
                    Return Comparer.Default.Compare(Val(string_x), Val(string_y))
                Else
                    Return String.Compare(string_x, string_y)
                End If
            Else
                ' Descending order swaps the arguments rather than negating the result.
                If m_ColumnNumber = 1 Then
                    Return Comparer.Default.Compare(Val(string_y), Val(string_x))
                Else
                    Return String.Compare(string_y, string_x)
                End If
            End If
        End Function
    End Class
End Class
