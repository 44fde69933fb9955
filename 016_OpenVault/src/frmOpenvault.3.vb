' Acts as a folder and file picker built on a tree (trvDir) and a list (lvdrfl). Hovering the tree
' moves its focus. Clicking a tree node, or entering a list folder, reloads contents through
' FillDrawer or FillDrawerFolders and updates the combo entry at index 1 and the path box. These
' handlers keep the form-level strfolid (ID path) and strnamepath (name path) current, and OK
' reads both. OK checks the request against strOpenFor, fills arrIDPath and arrNamePath, sets
' SecurityID and OwnerID, and closes with DialogResult.OK. Every handler catches its own
' exceptions, logs them through ModMain.WriteLog and shows them only when ModMain.show_error is
' set.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports System.IO.Directory
Imports System.Data.SqlClient
Imports System.io
Imports System.IO.Path
Imports Microsoft.Win32
Imports System.Security.AccessControl
Imports GalbeRio
Imports GalbeRio.ModMain

Partial Public Class frmOpenvault
    Inherits DevExpress.XtraEditors.XtraForm

    'Purpose:- To get/set SecurityID and OwnerID 
    ' <summary>
    ' Get or Set security ID
    ' </summary>
    Public Property SecurityID() As String
        Get
            ' Set only by btnOk_Click. The value comes from column 4 of the focused tree node or
            ' from sub-item 4 of the first selected list item. It is an empty string when that
            ' tree column is Nothing.
            Return _SecurityID
        End Get
        Set(ByVal value As String)
            _SecurityID = value
        End Set
    End Property
    ''' <summary>
    ''' Paired with SecurityID and filled at the same moment, from column 5 or sub-item 5.
    ''' </summary>
    Public Property OwnerID() As String
        Get
            Return _OwnerID
        End Get
        Set(ByVal value As String)
            _OwnerID = value
        End Set
    End Property

#Region "Tree View Click"

    ''' <summary>
    ''' Checks the selection against the current mode, builds the returned ID and name paths, and
    ''' closes the dialog. Any Exit Sub before the end leaves the dialog open with no result set.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim blnrights As Boolean = False
        Try
            ' Each OK starts the returned paths afresh, so nothing added by an earlier attempt
            ' that left the dialog open is handed to the caller.
            arrIDPath.Clear()
            arrNamePath.Clear()
            'If Node Zero then load other topmost drawers and use Docsvaull as a Root Folder
            If strfolid.StartsWith("0") Then
                strfolid = strfolid.Substring(1).ToString
            End If

            ' While blnPath is False, the first OK only stores a fixed value under OpenVault,
            ' disables OK and returns. The paths are built on a later OK.
            If blnPath = False Then
                blnPath = True
                ' OpenSubKey returns Nothing when the key is absent, so SetValue then throws and
                ' the Catch logs it. Writing under LocalMachine also needs write access to that
                ' hive.
                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OpenVault", "MelraNex")
                btnOk.Enabled = False
                Exit Sub
            End If
          
            ' Records the current folder ID under the same registry value each time OK gets past
            ' the first step.
            Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OpenVault", strfolid)

            ' In save mode the right to create a file is checked on one target. At the root it is
            ' the first selected list item. Elsewhere it is the focused tree node, and only when
            ' that node's tag starts with "FD". Only a passed check sets blnrights.
            If btnOk.Text = "&Save" Then
                If trvDir.FocusedNode(0).ToString = "Melranex" Then
                    If lvdrfl.SelectedItems.Count > 0 Then
                        If Not FileFolderRight(lvdrfl.SelectedItems(0).Tag.ToString, modOpenvault.RIGHT.NEWFILE, Nothing) Then
                            XtraMessageBox.Show(Me, Message("A10"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                        blnrights = True
                    End If
                Else
                    If trvDir.FocusedNode.Tag.ToString.StartsWith("FD") Then
                        If Not FileFolderRight(trvDir.FocusedNode.Tag.ToString, modOpenvault.RIGHT.NEWFILE, Nothing) Then
                            XtraMessageBox.Show(Me, Message("A10"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                        blnrights = True
                    End If
                End If
            End If

            ' File-name checks run only after a passed rights check, and are skipped when
            ' blnAddins_Att is set. A blank name or a name starting with "." is refused.
            If blnrights Then
                blnrights = False
                'Extension file insertion checking
                If Not blnAddins_Att Then
                    If Len(txtFileName.Text.Trim) = 0 Then
                        XtraMessageBox.Show(Me, Message("A5"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    If Len(txtFileName.Text.Trim) > 0 Then
                        If txtFileName.Text.Trim.StartsWith(".") Then
                            XtraMessageBox.Show(Me, Message("A11"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' Each mode decides what goes into the two arrays. A value of strOpenFor not listed
            ' here adds nothing but still reaches the ID step below.
            Select Case strOpenFor
                Case "SCAN"
                    ' The first selected item must not be tagged FL. Its tag and text are appended
                    ' to the current ID and name paths. With nothing selected at the root the
                    ' dialog stays open.
                    If lvdrfl.SelectedItems.Count > 0 Then
                        If lvdrfl.SelectedItems(0).Tag.ToString.StartsWith("FL") Then
                            XtraMessageBox.Show(Me, Message("A4"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        Else
                            strfolid = strfolid & "\" & lvdrfl.SelectedItems(0).Tag
                            strnamepath = strnamepath & "\" & lvdrfl.SelectedItems(0).Text
                        End If
                    Else
                        If trvDir.FocusedNode(0).ToString = "Melranex" Then Exit Sub
                    End If

                    arrIDPath.Add(strfolid)
                    arrNamePath.Add(strnamepath)
                    ' LastID is the ten characters after the last backslash. A trailing segment of
                    ' twelve characters yields its first ten. A segment shorter than ten makes
                    ' Substring throw, and the Catch leaves the dialog open.
                    LastID = strfolid.Substring(strfolid.LastIndexOf("\") + 1, 10)
                Case "SEARCH"
                    If lvdrfl.SelectedItems.Count > 0 Then
                        If lvdrfl.SelectedItems(0).Tag.ToString.StartsWith("FL") Then
                            XtraMessageBox.Show(Me, Message("A4"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        Else
                            strfolid = strfolid & "\" & lvdrfl.SelectedItems(0).Tag
                            strnamepath = strnamepath & "\" & lvdrfl.SelectedItems(0).Text
                        End If
                    Else
                        If trvDir.FocusedNode(0).ToString = "Melranex" Then Exit Sub
                    End If

                    ' SEARCH stores the ID path without its first character, while the name path
                    ' is stored whole.
                    arrIDPath.Add(strfolid.Substring(1))
                    arrNamePath.Add(strnamepath)
                Case "TASK"
                    If lvdrfl.SelectedItems.Count > 0 Then
                        ' Any list item not tagged FL aborts the whole selection; IDs and names
                        ' added for earlier items are dropped at the next OK. Int16 limits the
                        ' loop to 32767 items.
                        For j As Int16 = 0 To lvdrfl.SelectedItems.Count - 1
                            If Not lvdrfl.SelectedItems(j).Tag.ToString.StartsWith("FL") Then
                                XtraMessageBox.Show(Me, Message("A7"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            Else
                                arrIDPath.Add(strfolid & "\" & lvdrfl.SelectedItems(j).Tag)
                                arrNamePath.Add(strnamepath & "\" & lvdrfl.SelectedItems(j).Text)
                            End If
                        Next

                    Else

                        ' With nothing selected, the path box text is accepted only if it has an
                        ' extension, and strFileIdSelected supplies the ID. An empty path box adds
                        ' nothing and the dialog still closes.
                        If Len(txtPath.Text) <> 0 Then
                            If Not String.IsNullOrEmpty(System.IO.Path.GetExtension(txtPath.Text)) Then
                                arrIDPath.Add(strfolid & "\" & strFileIdSelected)
                                arrNamePath.Add(txtPath.Text)
                            Else
                                XtraMessageBox.Show(Me, Message("A12"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If
                        End If
                    End If
                Case "RELATION"
                    If lvdrfl.SelectedItems.Count > 0 Then
                        ' strFolderPath holds the base name so every item is appended to the same
                        ' folder. strnamepath ends as the last item's full name. Tags are not
                        ' checked in this mode.
                        Dim strFolderPath As String = strnamepath
                        For i As Int16 = 0 To lvdrfl.SelectedItems.Count - 1
                            arrIDPath.Add(strfolid & "\" & lvdrfl.SelectedItems(i).Tag)
                            arrNamePath.Add(strFolderPath & "\" & lvdrfl.SelectedItems(i).Text)
                            strnamepath = strFolderPath & "\" & lvdrfl.SelectedItems(i).Text
                        Next
                    Else
                        ' With nothing selected, the current folder ID is paired with the path box
                        ' text.
                        If Len(txtPath.Text) <> 0 Then
                            arrIDPath.Add(strfolid)
                            arrNamePath.Add(txtPath.Text)
                        End If
                    End If
                Case "ADDINS", "ADDINS_O"
                    ' This test uses the untrimmed text, so a name made only of spaces passes
                    ' here.
                    If txtFileName.Text = "" Then
                        XtraMessageBox.Show(Me, Message("A5"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtFileName.Focus()
                        Exit Sub
                    End If
                    ' The characters refused here are the same set the message lists, in a
                    ' different order.
                    If Checkstring(txtFileName.Text, "/\:|<>?*" & Chr(34)) Then
                        XtraMessageBox.Show(Me, "\/:*?<>|" & Chr(34) & " " & Message("A3"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtFileName.Focus()
                        Exit Sub
                    Else
                        ' The stored name is the trimmed box text followed by the box's trimmed
                        ' Tag text.
                        strFileName = txtFileName.Text.Trim & txtFileName.Tag.trim
                    End If

                    ' The temporary-folder length plus 18 plus the name length must stay below
                    ' 255. For example, a 30-character temp path and a 210-character name give
                    ' 258, so A6 is shown.
                    If System.IO.Path.GetTempPath.Length + 18 + strFileName.Length >= 255 Then
                        XtraMessageBox.Show(Me, Message("A6"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtFileName.Focus()
                        Exit Sub
                    Else
                        ' A selected FL item leaves the current folder as the target, while any
                        ' other item is appended as a subfolder.
                        If lvdrfl.SelectedItems.Count > 0 Then
                            If lvdrfl.SelectedItems(0).Tag.ToString.StartsWith("FL") Then
                                strfolid = strfolid
                                strnamepath = strnamepath
                            Else
                                strfolid = strfolid & "\" & lvdrfl.SelectedItems(0).Tag
                                strnamepath = strnamepath & "\" & lvdrfl.SelectedItems(0).Text
                            End If
                        Else
                            If trvDir.FocusedNode(0).ToString = "Melranex" Then Exit Sub
                        End If
                        arrIDPath.Add(strfolid)
                        arrNamePath.Add(strnamepath)
                    End If
                Case "ADDINSVIEW"
                    ' The item must not be tagged FD. Here strfolid is replaced by the item's tag
                    ' rather than extended, and strFileName takes the item's text.
                    If lvdrfl.SelectedItems.Count > 0 Then
                        If lvdrfl.SelectedItems(0).Tag.ToString.StartsWith("FD") Then
                            XtraMessageBox.Show(Me, Message("A8"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        strfolid = lvdrfl.SelectedItems(0).Tag
                        strnamepath = strnamepath & "\" & lvdrfl.SelectedItems(0).Text
                        arrIDPath.Add(strfolid)
                        arrNamePath.Add(strnamepath)
                        strFileName = lvdrfl.SelectedItems(0).Text
                    ElseIf lvdrfl.SelectedItems.Count = 0 Or trvDir.FocusedNode(0).ToString = "Melranex" Then
                        XtraMessageBox.Show(Me, Message("A8"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                Case "APPEND_PDF_VISAGE"
                    ' Same rule as ADDINSVIEW, but the item's tag is appended to strfolid instead
                    ' of replacing it.
                    If lvdrfl.SelectedItems.Count > 0 Then
                        If lvdrfl.SelectedItems(0).Tag.ToString.StartsWith("FD") Then
                            XtraMessageBox.Show(Me, Message("A8"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        strfolid = strfolid & "\" & lvdrfl.SelectedItems(0).Tag
                        strnamepath = strnamepath & "\" & lvdrfl.SelectedItems(0).Text
                        arrIDPath.Add(strfolid)
                        arrNamePath.Add(strnamepath)
                    ElseIf lvdrfl.SelectedItems.Count = 0 Or trvDir.FocusedNode(0).ToString = "Melranex" Then
                        XtraMessageBox.Show(Me, Message("A8"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
            End Select

            ' With no list selection the IDs come from the focused tree node. Otherwise they come
            ' from the first selected item.
            If lvdrfl.SelectedItems.Count <= 0 Then
                If trvDir.FocusedNode(4) Is Nothing Then
                    SecurityID = ""
                    OwnerID = ""
                Else
                    SecurityID = trvDir.FocusedNode(4)
                    OwnerID = trvDir.FocusedNode(5)
                End If

            Else
                SecurityID = lvdrfl.SelectedItems(0).SubItems(4).Text
                OwnerID = lvdrfl.SelectedItems(0).SubItems(5).Text
            End If

            ' At the root the dialog stays open; paths added above are dropped at the next OK.
            If strnamepath = "Melranex" Then
                Exit Sub
            End If
            ' Setting DialogResult closes the modal form and returns OK to the ShowDialog caller,
            ' who reads arrIDPath, arrNamePath and the two IDs.
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ' No result is set on failure, so the dialog stays open.
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ' Added for Tooltip
    Private Sub trvdir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvDir.MouseMove
        ' Focus follows the pointer, so the FocusedNode read by the click and OK handlers is the
        ' node last hovered.
        Try
            If Not trvDir.CalcHitInfo(New Point(e.X, e.Y)).Node Is Nothing Then
                trvDir.FocusedNode = trvDir.CalcHitInfo(New Point(e.X, e.Y)).Node
            End If
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ' Added for Tooltip ends
#End Region

#Region "Button Clicks and Comboxchange"

    ''' <summary>
    ''' Loads the contents of the focused tree node, resets the path state and hides the tree again.
    ''' </summary>
    Private Sub trvdir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvDir.Click
        Dim strPath As String
        Dim k As Integer, imgIndex As Integer
        Dim focusNode As TreeListNode

        Dim id As String, namepath As String, folderid As String, foldername As String
        Try

            ' Tree columns 3, 1 and 2 hold the drawer path, the ID path and the name path.
            strPath = trvDir.FocusedNode(3)
            id = trvDir.FocusedNode(1)
            namepath = trvDir.FocusedNode(2)
            imgIndex = trvDir.FocusedNode.StateImageIndex

            ' The node tagged "0" is swapped for a root entry. Drawers and the tree are refilled,
            ' strfolid is emptied and Up is disabled.
            If trvDir.FocusedNode.Tag = "0" Then
                'If Node zero then delete it and insert other root folder node from cabinet folder
                'Add the Docsvault node insted to parent root
                trvDir.DeleteNode(trvDir.FocusedNode)
                ' Replaces the combo entry at index 1, which needs at least two entries, or
                ' RemoveAt throws. Entry 0 is kept.
                imgcmbDir.Properties.Items.RemoveAt(1)
                imgcmbDir.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Melranex", "Melranex", 2)})
                imgcmbDir.SelectedIndex = 1
                FillDrawer()
                FillDocsvauttOnTree()
                strnamepath = "Melranex"
                strfolid = ""
                btnUp.Enabled = False
                btnNew.Enabled = True
            Else
                ' Only nodes with children navigate. A childless node leaves strfolid and
                ' strnamepath unchanged, but the path box is still refreshed and the tree hidden.
                If trvDir.FocusedNode.HasChildren Then
                    If trvDir.FocusedNode.Nodes.Count <> 0 Then
                        ' The first child is removed before the folder is filled again.
                        trvDir.DeleteNode(trvDir.FocusedNode.Nodes(0))
                    End If
                    ' Takes the last segment: "A\B\C" gives "C". With no backslash, LastIndexOf
                    ' gives -1 and the whole string is used.
                    folderid = id.Substring(id.LastIndexOf("\") + 1)
                    foldername = namepath.Substring(namepath.LastIndexOf("\") + 1)
                    ' With no drawer path the folder is filled with blndra False and no path
                    ' passed.
                    If strPath = Nothing Then
                        blndra = False
                        FillDrawerFolders(folderid, foldername, Nothing, Nothing, Nothing)
                        imgcmbDir.Properties.Items.RemoveAt(1)
                        imgcmbDir.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem(foldername, foldername, imgIndex)})
                        imgcmbDir.SelectedIndex = 1
                        ' Keeps a reference, removes the node from the tree, then focuses that
                        ' reference and records it in ndSelected.
                        focusNode = trvDir.FocusedNode
                        trvDir.DeleteNode(trvDir.FocusedNode)
                        trvDir.SetFocusedNode(focusNode)
                        ndSelected = focusNode
                    Else
                        blndra = True
                        FillDrawerFolders(folderid, foldername, strPath, Nothing, Nothing)
                        imgcmbDir.Properties.Items.RemoveAt(1)
                        imgcmbDir.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem(foldername, foldername, imgIndex)})
                        imgcmbDir.SelectedIndex = 1
                        If trvDir.FocusedNode.HasChildren = True Then
                            ' Children are deleted from the last index down, so the indices still
                            ' to visit stay valid.
                            For k = trvDir.FocusedNode.Nodes.Count - 1 To 0 Step -1
                                trvDir.DeleteNode(trvDir.FocusedNode.Nodes(k))
                            Next
                        End If

                    End If
                    strnamepath = namepath
                    strfolid = id
                End If
            End If
            txtPath.Text = strnamepath
            trvDir.Visible = False
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Enters the first selected list item: syncs the tree focus and reloads the list for that
    ''' item. The item's tag prefix decides the outcome.
    ''' </summary>
    Private Sub OnEnterDrawerFolder()
        Try
            ' These local OwnerID and SecurityID hide the form's properties. They only feed
            ' FillDrawerFolders and leave the properties unchanged.
            Dim i As Integer, imageindex As Int16, strfolname As String, id As String, OwnerID As String, SecurityID As String
            trvDir.Visible = False
            If lvdrfl.SelectedItems.Count > 0 Then
                btnOk.Enabled = True
                id = lvdrfl.SelectedItems(0).Tag
                strfolname = lvdrfl.SelectedItems(0).Text
                imageindex = lvdrfl.SelectedItems(0).ImageIndex
                SecurityID = lvdrfl.SelectedItems(0).SubItems(4).Text
                OwnerID = lvdrfl.SelectedItems(0).SubItems(5).Text

                ' The tree moves to node1 only when its focused text differs from the last segment
                ' of strnamepath. For "Melranex\X\Y" that segment is "Y".
                If strnamepath <> Nothing Then
                    'If tree and drawer select same folder then no need to select folder from drawer
                    If trvDir.FocusedNode.GetDisplayText(0).ToString <> strnamepath.Substring(strnamepath.LastIndexOf("\") + 1) Then
                        trvDir.FocusedNode = node1
                    End If
                Else
                    If node1 IsNot Nothing Then
                        trvDir.FocusedNode = node1
                    End If
                End If
                ' Items tagged FL are not entered, and OK stays enabled for them.
                If id.StartsWith("FL") Then Exit Sub
                btnUp.Enabled = True

                ' A tag starting with "0" reloads the drawer list at the root and resets the name
                ' path to "Melranex".
                If id.StartsWith("0") Then
                    imgcmbDir.Properties.Items.RemoveAt(1)
                    imgcmbDir.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem(strfolname, strfolname, imageindex)})
                    imgcmbDir.SelectedIndex = 1
                    For i = 0 To trvDir.FocusedNode.Nodes.Count - 1
                        If strfolname = trvDir.FocusedNode.Nodes(i).GetDisplayText(0) Then
                            trvDir.SetFocusedNode(trvDir.FocusedNode.Nodes(i))
                            Exit For
                        End If
                    Next
                    FillDrawer()
                    btnNew.Enabled = True
                    strnamepath = "Melranex"
                ElseIf id.StartsWith("1") Then
                    If strOpenFor = "SCAN" Then
                        btnOk.Enabled = False
                        Exit Sub
                    End If
                    Exit Sub
                Else
                    ' The matching child is focused first, so the tree shows the folder being
                    ' entered.
                    For i = 0 To trvDir.FocusedNode.Nodes.Count - 1
                        If strfolname = trvDir.FocusedNode.Nodes(i).GetDisplayText(0) Then
                            trvDir.SetFocusedNode(trvDir.FocusedNode.Nodes(i))
                            Exit For
                        End If
                    Next
                    imgcmbDir.Properties.Items.RemoveAt(1)
                    imgcmbDir.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem(strfolname, strfolname, imageindex)})
                    imgcmbDir.SelectedIndex = 1
                    ' FillDrawerFolders runs with blndra False, and blndra is set to True
                    ' afterwards.
                    blndra = False
                    FillDrawerFolders(id, strfolname, id, SecurityID, OwnerID)
                    blndra = True
                    btnNew.Enabled = True
                End If
                ' The path box is refreshed only by the root branch and the folder branch. The
                ' earlier exits skip it.
                txtPath.Text = strnamepath
            End If

        Catch ex As Exception
            ' Logged and optionally shown; the list and tree may be left partly updated.
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
#End Region

End Class
