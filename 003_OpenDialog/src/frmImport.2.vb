' A file-open dialog form: loading it sets up the icons, the file-type filter list, the location
' combo and the file list, then picks a start folder in the tree from DefaultLocation and fills
' the list through trvdir_Click. Icons are shared through imgMainList and IconArrayMain.
' FillIconItem uses the position of a key in IconArrayMain as the image index, so the two lists
' must grow in step. mynetwork fills the same list view from a shell folder, folders first and
' files after. The field nidx is a scratch icon index that several methods set and then put back
' to idx.
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList

Partial Public Class frmImport
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Runs once when the form opens. Any exception is logged and shown only when Show_Error is
    ''' set, which can leave the rest of the form not set up.
    ''' </summary>
    Private Sub frmImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            arrSelectedItems = Nothing
            imgMainList = imglstMain
            Dim i As Integer

            ' Adds a blank key and a blank combo item that points at image 0.
            iconCombo.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 0, 0)})
            IconArrayMain.Add("")

            ' The loop stops at Count - 2, so the last image in imglstMain is never passed to
            ' fillIconCollection. With 5 images, i runs from 0 to 3.
            For i = 0 To imgMainList.Images.Count - 2
                fillIconCollection(i)
            Next

            NavigationBar_Images()
            btnOk.Enabled = False
            txtPath.Properties.ReadOnly = True
            lblName.Enabled = False
            FillDefaultFilterType()
            ' Selects the "All files" row by its value, so FillDefaultFilterType must run before
            ' this line.
            lkupFileType.EditValue = "*.*"

            trvDir.Visible = False
            nidx = GetIconIDX("DT", "")

            imgcmbDir.Properties.SmallImages = imgMainList
            imgcmbDir.Properties.LargeImages = imgMainList

            ' Setting SelectedIndex to 1 needs an item already at index 0. setimage later swaps
            ' out the item at index 1 each time the location changes.
            imgcmbDir.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Desktop", "Desktop", nidx)})
            imgcmbDir.SelectedIndex = 1

            ' Puts nidx back to idx after borrowing it for the Desktop icon.
            nidx = idx
            imgcmbDir.Properties.ReadOnly = True

            lvdrfl.SmallImageList = imgMainList
            lvdrfl.LargeImageList = imgMainList

            lvdrfl.View = View.List

            trvDir.StateImageList = imgMainList

            InitSystem()
            ' Upper-casing makes the path checks ignore case. Because Or does not short-circuit,
            ' Substring(0, 2) always runs here, so a DefaultLocation shorter than two characters
            ' raises and ends in the Catch.
            If DefaultLocation.ToUpper = Environment.GetFolderPath(Environment.SpecialFolder.Personal).ToUpper Then
                trvDir.FocusedNode = ndMyDoc
                trvdir_Click(sender, e)
            ElseIf DefaultLocation.ToUpper = Environment.GetFolderPath(Environment.SpecialFolder.Desktop).ToUpper Or DefaultLocation.Substring(0, 2) = "\\" Then
                DesktopFolder()
                btnUp.Enabled = False

            ElseIf DefaultLocation.ToUpper = System.IO.Directory.GetDirectoryRoot(DefaultLocation).ToUpper Then
                trvDir.FocusedNode = ndMyComp
                SetNode(trvDir.FocusedNode, DefaultLocation)
                trvdir_Click(sender, e)
            Else
                ' Any other path is split on backslashes. For example, "D:\Work\Reports" gives
                ' {"D:", "Work", "Reports"}, and "D:" plus "\" matches the drive "D:\".
                Dim strArray As String()
                Dim strarrPath As String() = DefaultLocation.Split("\"c)
                strArray = System.IO.Directory.GetLogicalDrives() 'get all drivers
                Dim strDrives As String

                For Each strDrives In strArray
                    If strarrPath(0).ToUpper & "\" = strDrives.ToUpper Then
                        trvDir.FocusedNode = ndMyComp
                        SetNode(trvDir.FocusedNode, strDrives)
                        Exit For
                    End If
                Next
                nidx = GetIconIDX("FD", "")
                Dim Newprvnode As TreeListNode
                Dim idx As Short
                ' Each remaining segment is appended under the focused node and then takes focus,
                ' so the chain ends on the deepest folder. The path is the parent's column 1 plus
                ' the segment with doubled backslashes collapsed: "D:\" & "\" & "Work" gives
                ' "D:\Work". A trailing backslash yields an empty last segment and so a node with
                ' no name.
                For idx = 1 To strarrPath.Length - 1
                    Newprvnode = trvDir.AppendNode(New Object() {strarrPath(idx)}, trvDir.FocusedNode.Id, -1, -1, nidx)
                    ' Setting HasChildren shows an expand button without listing the folder yet.
                    Newprvnode.HasChildren = True
                    Newprvnode.Tag = Replace(trvDir.FocusedNode.Item(1) & "\" & strarrPath(idx), "\\", "\")
                    Newprvnode.Item(1) = Replace(trvDir.FocusedNode.Item(1) & "\" & strarrPath(idx), "\\", "\")
                    prvnode = trvDir.FocusedNode
                    trvDir.SetFocusedNode(Newprvnode)
                Next
                trvdir_Click(sender, e)
            End If

            ' Node1 keeps the node the dialog started on.
            Node1 = trvDir.FocusedNode

            ''''''''''''''for first time if list have any item'''''''''''''''''''''''''''''''''''
            If lvdrfl.Items.Count > 0 Then
                lvdrfl.Focus()
                lvdrfl.Select()
            End If

            ' Only this exact OS version string matches. There the My Documents caption becomes
            ' the name of the folder above Personal, so "C:\Users\someone\Documents" gives
            ' "someone".
            If System.Environment.OSVersion.ToString = "Microsoft Windows NT 6.0.6000.0" Then
                Dim strVista As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                strVista = strVista.Substring(0, strVista.LastIndexOf("\"))
                navMyDoc.Caption = strVista.Substring(strVista.LastIndexOf("\") + 1)
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Builds the filter table. colExt is the value, holding one or more patterns joined by commas,
    ''' and colName is the text shown.
    ''' </summary>
    Private Sub FillDefaultFilterType()
        Dim dt As New DataTable

        Dim drcolumnstype As New DataColumn, drcolumnsname As New DataColumn
        Dim drFilTypeRow As DataRow

        Try
            dt.Clear()
            dt.Columns.Clear()

            drcolumnstype.ColumnName = "colExt"
            drcolumnsname.ColumnName = "colName"


            dt.Columns.Add(drcolumnstype)
            dt.Columns.Add(drcolumnsname)


            drFilTypeRow = dt.NewRow
            drFilTypeRow(0) = "*.*"
            drFilTypeRow(1) = "All files"
            dt.Rows.Add(drFilTypeRow)

            drFilTypeRow = dt.NewRow
            drFilTypeRow(0) = "*.txt"
            drFilTypeRow(1) = "Text Files"
            dt.Rows.Add(drFilTypeRow)

            drFilTypeRow = dt.NewRow
            drFilTypeRow(0) = "*.Pdf"
            drFilTypeRow(1) = "Portable Document Format (*.pdf)"
            dt.Rows.Add(drFilTypeRow)

            drFilTypeRow = dt.NewRow
            drFilTypeRow(0) = "*.bmp,*.gif,*.jpg,*.jpeg,*.png,*.ico,*.tif,*.tiff"
            drFilTypeRow(1) = "Image Files (*.bmp,*.gif,*.jpg,*.jpeg,*.png,*.ico,*.tif,*.tiff)"
            dt.Rows.Add(drFilTypeRow)

            drFilTypeRow = dt.NewRow
            drFilTypeRow(0) = "*.doc,*.xls,*.ppt,*.rtf,*.docx,*.xlsx,*.pptx"
            drFilTypeRow(1) = "Office Documents (*.doc,*.xls,*.ppt,*.rtf,*.docx,*.xlsx,*.pptx)"
            dt.Rows.Add(drFilTypeRow)

            drFilTypeRow = dt.NewRow
            drFilTypeRow(0) = "*.msg,*.eml "
            drFilTypeRow(1) = "Emails (*.msg,*.eml)"
            dt.Rows.Add(drFilTypeRow)

            drFilTypeRow = dt.NewRow
            drFilTypeRow(0) = "*.htm,*.html,*.mht,*.mhtml"
            drFilTypeRow(1) = "Web Pages (*.htm,*.html,*.mht,*.mhtml)"
            dt.Rows.Add(drFilTypeRow)

            lkupFileType.Properties.DataSource = dt
            lkupFileType.Properties.DisplayMember = dt.Columns(1).ToString
            lkupFileType.Properties.ValueMember = dt.Columns(0).ToString
            lkupFileType.Properties.ShowHeader = False
            lkupFileType.Properties.ShowFooter = False
            lkupFileType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            ' DropDownRows equals the seven rows, so the whole list shows without scrolling.
            lkupFileType.Properties.DropDownRows = dt.Rows.Count

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Expands the node, then focuses the first child whose column-0 text equals strPath, ignoring
    ''' case. If no child matches, focus stays where it was.
    ''' </summary>
    Private Sub SetNode(ByVal node As TreeListNode, ByVal strPath As String)
        Try
            node.Expanded = True
            Dim mychildnode As TreeListNodes
            mychildnode = node.Nodes
            For Each childNode As TreeListNode In mychildnode
                If StrComp(childNode.GetDisplayText(0).ToString.ToUpper, strPath.ToUpper) = 0 Then
                    trvDir.SetFocusedNode(childNode)
                    Exit For
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' .exe, .ico and .lnk files are keyed by full file name because each can carry its own icon.
    ''' Other files are keyed by extension, so all ".txt" files share one image, and files with no
    ''' extension share the key "Dirgh".
    ''' </summary>
    Private Sub FillIconItem(ByVal listitem As ListViewItem, ByVal filename As String)
        Try
            Dim strext As String
            strext = System.IO.Path.GetExtension(filename)
            If strext = "" Or strext Is Nothing Then strext = "Dirgh"

            If strext.ToLower = ".exe" Or strext.ToLower = ".ico" Then
                nidx = IconArrayMain.IndexOf(filename)
            ElseIf strext.ToLower = ".lnk" Then
                nidx = IconArrayMain.IndexOf(filename)
            Else
                nidx = IconArrayMain.IndexOf(strext)
            End If

            ' On a miss the icon comes from GetDefaultIcon and is appended to imgMainList while
            ' its key is appended to IconArrayMain. The new key's index matches the new image's
            ' index only if both lists were the same length. For example, the first "report.txt"
            ' adds ".txt", and a later "notes.txt" reuses it.
            If nidx = -1 Then
                If strext.ToLower = ".exe" Or strext.ToLower = ".ico" Or strext.ToLower = ".lnk" Then
                    imgMainList.Images.Add(GetDefaultIcon(filename, True))
                    IconArrayMain.Add(filename)
                    nidx = IconArrayMain.IndexOf(filename)
                Else
                    imgMainList.Images.Add(GetDefaultIcon(strext, True))
                    IconArrayMain.Add(strext)
                    nidx = IconArrayMain.IndexOf(strext)
                End If
                ' A blank combo item is added for the new last image, as FillDefaultIcon does for
                ' each existing image.
                iconCombo.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", imgMainList.Images.Count - 1, imgMainList.Images.Count - 1)})
            End If
            listitem.ImageIndex = nidx
            ' Restores nidx to idx once the list item holds its image index.
            nidx = idx
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Swaps the item at index 1 of imgcmbDir for the new name and icon and selects it, so index 1
    ''' always holds the current location. It needs an item at index 1 to exist already, which the
    ''' form's Load adds.
    ''' </summary>
    Private Sub setimage(ByVal strname As String, ByVal intic As Short)
        Try

            imgcmbDir.Properties.Items.RemoveAt(1)
            imgcmbDir.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem(strname, strname, intic)})
            imgcmbDir.SelectedIndex = 1

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the Load loop, this covers every image, the last one included, and adds a combo item
    ''' for each index.
    ''' </summary>
    Private Sub FillDefaultIcon()
        Dim i As Short
        Try

            For i = 0 To imgMainList.Images.Count - 1
                fillIconCollection(i)
                iconCombo.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", i, i)})
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Clear also removes the columns, so CreateColumnHeaders("EN") rebuilds them. The "MWN" tag is
    ''' the value mynetwork checks on the previous visible tree node to choose image 16.
    ''' </summary>
    Private Sub EntireNetwork()
        Try

            lvdrfl.Clear()
            Dim lstitem As System.Windows.Forms.ListViewItem
            lstitem = New System.Windows.Forms.ListViewItem("Microsoft Windows Network")
            lstitem.Tag = "MWN"
            lvdrfl.Items.Add(lstitem)
            lstitem.ImageIndex = 9
            CreateColumnHeaders("EN")

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' An empty strnet opens the shell's Network special folder; any other value opens that path.
    ''' The first pass adds folders and the second adds files, so folders always list first.
    ''' </summary>
    Private Sub mynetwork(Optional ByVal strnet As String = "")
        Dim foldType As Boolean

        Dim lstitem As ListViewItem
        Dim fdrListItem As ListViewItem

        Dim lngsize As Integer

        Dim myshell As New Shell32.ShellClass
        Dim objFolder As Shell32.Folder
        Dim objFldItem As Shell32.FolderItem

        Dim strflg As String

        Try
            lvdrfl.Clear()
            WaitCursor()
            If strnet = "" Then
                objFolder = myshell.NameSpace(Shell32.ShellSpecialFolderConstants.ssfNETWORK)
            Else

                objFolder = myshell.NameSpace(strnet)
            End If

            ' When the shell cannot open the folder, a message names the focused node's column 1
            ' and the method exits. The Finally block still runs.
            If objFolder Is Nothing Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A1") & "' " & trvDir.FocusedNode.Item(1) & "'.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                DefaultCursorSB()
                Exit Sub
            End If

            For Each objFldItem In objFolder.Items
                If objFldItem.IsFolder Then
                    ' Items whose path contains "::" are skipped in both passes.
                    If InStr(objFldItem.Path, "::", CompareMethod.Text) = 0 Then
                        lstitem = New ListViewItem(objFldItem.Name)
                        If objFldItem.Name = "Entire Network" Then
                            lstitem.Tag = "EN"
                            nidx = GetIconIDX("EN", "")
                            lstitem.ImageIndex = nidx
                        ElseIf objFldItem.Name = "Computers Near Me" Then
                            lstitem.Tag = objFldItem.Path
                            nidx = idx
                            nidx = GetIconIDX("CMe", "")
                            lstitem.ImageIndex = nidx
                        Else
                            ' The icon for a plain network folder depends on where the tree is
                            ' focused: the Computers Near Me node itself, no previous node, a
                            ' previous node that is Computers Near Me or tagged "MWN", or My
                            ' Network Places. Anything else gets image 0.
                            lstitem.Tag = objFldItem.Path
                            strflg = trvDir.FocusedNode.GetDisplayText(0)
                            If strflg = "Computers Near Me" Then
                                lstitem.ImageIndex = 5
                            ElseIf trvDir.FocusedNode.PrevVisibleNode Is Nothing Then
                                lstitem.ImageIndex = 16
                            ElseIf trvDir.FocusedNode.PrevVisibleNode.GetDisplayText(0) = "Computers Near Me" Then
                                lstitem.ImageIndex = GetIconIDX("CMe", "")
                            ElseIf trvDir.FocusedNode.PrevVisibleNode.Tag = "MWN" Then
                                lstitem.ImageIndex = 16
                            ElseIf trvDir.FocusedNode.GetDisplayText(0) = "My Network Places" Then
                                lstitem.ImageIndex = GetIconIDX("MN", "")
                            Else
                                lstitem.ImageIndex = 0
                            End If
                        End If
                        ' If any folder has an empty Type, foldType stays True and only the Name
                        ' column is added later.
                        If objFldItem.Type = "" Then
                            foldType = True
                        End If
                        lstitem.SubItems.Add("")
                        lstitem.SubItems.Add(objFldItem.Type)
                        lstitem.SubItems.Add(objFldItem.ModifyDate)
                        lstitem.SubItems.Add("Shell")
                        lvdrfl.Items.Add(lstitem)
                    End If
                End If
            Next
            For Each objFldItem In objFolder.Items
                If Not objFldItem.IsFolder Then
                    If InStr(objFldItem.Path, "::", CompareMethod.Text) = 0 Then
                        fdrListItem = New System.Windows.Forms.ListViewItem(objFldItem.Name)
                        fdrListItem.Tag = objFldItem.Path
                        ' Size is in bytes, and dividing by 1024 into an Integer rounds half to
                        ' even. 1536 bytes gives 1.5, which shows as "2 KB", while 2560 bytes
                        ' gives 2.5, which shows as "2 KB".
                        lngsize = objFldItem.Size / 1024
                        fdrListItem.SubItems.Add(lngsize.ToString & " KB")
                        fdrListItem.SubItems.Add(objFldItem.Type)
                        fdrListItem.SubItems.Add(objFldItem.ModifyDate)
                        fdrListItem.SubItems.Add("Shell")
                        FillIconItem(fdrListItem, objFldItem.Name)
                        lvdrfl.Items.Add(fdrListItem)
                    End If
                End If
            Next

            ' The earlier Clear removed all columns, so they are added back here, and only when
            ' the list has items.
            If lvdrfl.Items.Count > 0 Then
                lvdrfl.Columns.Add("Name", 200, HorizontalAlignment.Left)
                If foldType = False Then
                    foldType = True
                    lvdrfl.Columns.Add("Size", 75, HorizontalAlignment.Right)
                    lvdrfl.Columns.Add("Type", 100, HorizontalAlignment.Left)
                    lvdrfl.Columns.Add("Modified", 150, HorizontalAlignment.Left)

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        Finally
            ' Restores the cursor and calls OptimizeMemory whether the listing worked, failed or
            ' stopped early.
            DefaultCursorSB()
            OptimizeMemory()
        End Try

    End Sub

End Class
