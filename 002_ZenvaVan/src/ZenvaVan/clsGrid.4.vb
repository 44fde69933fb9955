' Builds the explorer grid's rows for network places, the local computer root and the logical
' drives. Each fill method gets an empty table from GridTable, adds rows with Name, Path, Tag, an
' Icon index and a Thumbnail image, then binds the table to gdExplorer, stores it as
' objMain.ActiveTable, attaches iconCombo to the Icon column and records gvExplorer as
' objMain.gvActiveView. The network method reads a shell folder through Shell32, and the drive
' method asks WMI for each drive's type. Errors are written with WriteLog and shown in a message
' box only when show_error is True.
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports System.Data
Imports DevExpress
Imports DevExpress.XtraRichEdit
Imports System.IO
Imports System.Xml.XPath
Imports DC = GalbeRio.ModMain
Imports ZenvaVan
Imports DevExpress.XtraGrid
Imports System.Net.Mail

Namespace ZenvaVan
Partial Public Class clsGrid


    ''' <summary>
    ''' Lists the contents of a shell folder for a tree node under the network branch. Folders are
    ''' added in a first pass and files in a second, so folders come ahead of files in the bound
    ''' table.
    ''' </summary>
    Private Sub MyNetworkPlace(ByVal path As String, ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim IsSub As Boolean
        Dim myShell As New Shell32.ShellClass
        Try

            Dim dr As DataRow
            Dim dt As DataTable
            Dim md As Shell32.Folder

            Dim IncludeFile As String
            dt = GridTable()

            ' At level 1 the path argument is ignored and the shell's ssfNETWORK root is opened;
            ' any deeper level opens path directly.
            If node.Level = 1 Then
                md = myShell.NameSpace(Shell32.ShellSpecialFolderConstants.ssfNETWORK)
            Else
                md = myShell.NameSpace(path)
            End If
            ' NameSpace yields Nothing when the folder cannot be opened. Focus moves back to the
            ' parent node, preNode is set to match, and the grid is refilled from that parent, so
            ' the tree and the grid both show the last reachable location before the method
            ' returns.
            If md Is Nothing Then
                DevExpress.XtraEditors.XtraMessageBox.Show(MainModule.Message("A78") & "'" & node("Path") & "'.", GalbeRio.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                dt.Dispose()
                objMain.trvExplorer.FocusedNode = node.ParentNode
                preNode = objMain.trvExplorer.FocusedNode
                Me.FillGrid(node.ParentNode)
                Exit Sub
            End If
            ' First pass handles folders only. Any item whose path contains "::" is skipped, using
            ' a case-insensitive text comparison.
            For Each mf As Shell32.FolderItem In md.Items
                If mf.IsFolder Then
                    If InStr(mf.Path, "::", CompareMethod.Text) = 0 Then
                        dr = dt.NewRow()
                        dr("Name") = mf.Name
                        dr("Path") = mf.Path
                        dr("Tag") = "b"
                        ' The icon index is chosen by name first, then by node level. Two fixed
                        ' names get 11 and 8, and children of the level 1 node get 16. At level 2,
                        ' entries under a node whose Folder is "Computers Near Me" get 5; the rest
                        ' are treated as ordinary folders with a date, a type and icon 0. At level
                        ' 3 or deeper the same test is made against the parent node's Folder,
                        ' giving 16 instead of 5.
                        If mf.Name = "Computers Near Me" Then
                            dr("Icon") = 11
                        ElseIf mf.Name = "Entire Network" Then
                            dr("Icon") = 8
                        ElseIf node.Level = 1 Then
                            dr("Icon") = 16
                        ElseIf node.Level = 2 Then
                            If node.Item("Folder") = "Computers Near Me" Then
                                dr("Icon") = 5
                            Else
                                dr("Modified Date") = mf.ModifyDate
                                dr("Icon") = 0
                                dr("Type") = mf.Type
                                IsSub = True
                            End If
                        ElseIf node.Level >= 3 Then
                            If node.ParentNode.Item("Folder") = "Computers Near Me" Then
                                dr("Icon") = 16
                            Else
                                dr("Modified Date") = mf.ModifyDate
                                dr("Icon") = 0
                                dr("Type") = mf.Type
                                IsSub = True
                            End If
                        End If
                        ' Level 1 rows reuse the small icon as their thumbnail. All deeper folder
                        ' rows share card view image 1.
                        If node.Level = 1 Then
                            dr("Thumbnail") = objMain.imglstMain.Images.Item(dr("Icon"))
                        Else
                            dr("Thumbnail") = objMain.imglstcardview.Images.Item(1)
                        End If
                        dt.Rows.Add(dr)
                    End If
                End If
            Next
            ' Second pass handles non-folder items, with the same "::" filter.
            For Each mf As Shell32.FolderItem In md.Items
                If Not mf.IsFolder Then
                    If InStr(mf.Path, "::", CompareMethod.Text) = 0 Then
                        dr = dt.NewRow()
                        dr("Name") = mf.Name
                        dr("Path") = mf.Path
                        dr("Tag") = "c"
                        IncludeFile = System.IO.Path.GetExtension(mf.Path)
                        If IncludeFile.Trim() = "" Or IncludeFile Is Nothing Then IncludeFile = "Dirgh"
                        ' GetLocalIcon's result for the item's path is stored as the icon and
                        ' later used as an index into imglstMain.
                        dr("Icon") = MainModule.GetLocalIcon(mf.Path)
                        IsSub = True


                        dr("Type") = mf.Type
                        dr("Modified Date") = mf.ModifyDate

                        Dim fSize As String
                        fSize = mf.Size
                        ' The byte size is converted to kilobytes with CInt, which rounds half to
                        ' even. For example, 3000 bytes gives 2.93, so "3 KB", and 1536 gives 1.5,
                        ' so "2 KB". 512 gives 0.5, which rounds to 0, so "0 KB", and the next
                        ' test shows that as "1 KB". Any file under about half a kilobyte,
                        ' including an empty one, therefore shows "1 KB".
                        fSize = CInt(Val(fSize) / 1024).ToString + " KB"
                        If fSize = "0 KB" Then
                            dr("Display Size") = "1 KB"
                        Else
                            dr("Display Size") = fSize
                        End If


                        ' The raw byte count goes into the Double Size column; Display Size holds
                        ' only the text form.
                        dr("Size") = mf.Size

                        ' The thumbnail is card view image 2 with the file's small icon drawn
                        ' unscaled on it at offset (16,16).
                        Dim imgFile As Image = objMain.imglstMain.Images.Item(dr("Icon"))
                        Dim backpic As Image = objMain.imglstcardview.Images.Item(2)
                        Dim g As Graphics = Graphics.FromImage(backpic)

                        g.DrawImageUnscaled(imgFile, New Point(16, 16))
                        dr("Thumbnail") = backpic
                        g.Dispose()

                        dt.Rows.Add(dr)
                    End If

                End If
            Next
            ' The same table becomes both the grid's source and objMain.ActiveTable. iconCombo is
            ' given imglstMain as its small images before it is registered and set as the Icon
            ' column's editor, and that column is then moved to the first visible position.
            Me.gdExplorer.DataSource = dt
            objMain.ActiveTable = dt
            iconCombo.SmallImages = objMain.imglstMain
            gdExplorer.RepositoryItems.Add(iconCombo)

            gvExplorer.Columns("Icon").OptionsColumn.AllowEdit = True
            gvExplorer.Columns("Icon").ColumnEdit = iconCombo
            gvExplorer.Columns("Icon").OptionsColumn.AllowEdit = False
            gvExplorer.Columns("Icon").VisibleIndex = 0
            objMain.gvActiveView = Me.gvExplorer
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fills the grid from a list of names, with each name used as both Name and Path. With
    ''' blnChild set, keys containing "\\" are dropped and the rest get icon 11. Without it, every
    ''' key is added with icon 9 for one fixed provider name and 5 for any other.
    ''' </summary>
    Private Sub MyNetworkPlace(ByRef grdList As ArrayList, Optional ByVal blnChild As Boolean = False)
        Try
            Dim dr As DataRow
            Dim dt As DataTable
            dt = GridTable()
            For Each sKey As String In grdList
                If blnChild Then
                    If InStr(sKey, "\\", CompareMethod.Text) = 0 Then
                        dr = dt.NewRow()
                        dr("Name") = sKey
                        dr("Path") = sKey
                        dr("Icon") = MainModule.GetLocalIcon(sKey)
                        dr("Tag") = "b"
                        dr("Icon") = 11
                        dr("Thumbnail") = objMain.imglstMain.Images.Item(dr("Icon"))
                        dt.Rows.Add(dr)
                    End If
                Else

                    dr = dt.NewRow()
                    dr("Name") = sKey
                    dr("Path") = sKey
                    If sKey = "Microsoft Windows Network" Then
                        dr("Icon") = 9
                    Else
                        dr("Icon") = 5
                    End If
                    dr("Tag") = "b"
                    dr("Thumbnail") = objMain.imglstMain.Images.Item(dr("Icon"))
                    dt.Rows.Add(dr)
                End If

            Next
            Me.gdExplorer.DataSource = dt
            objMain.ActiveTable = dt
            objMain.gvActiveView = Me.gvExplorer
            gvExplorer.Columns("Icon").VisibleIndex = 0
            gvExplorer.Columns("Icon").ColumnEdit = iconCombo

        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds the root view with four fixed rows: Desktop, the documents folder, My Computer and My
    ''' Network Places, all tagged "a". In each row, Path and ID hold the same value.
    ''' </summary>
    Private Sub FillLocalComputer()
        Try

            Dim dr As DataRow
            Dim dt As DataTable
            Dim mypath As String
            Dim mystring As String

            dt = GridTable()


            dr = dt.NewRow()
            dr("Name") = "Desktop"
            dr("Path") = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)




            dr("ID") = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            dr("Icon") = GetIconIDX("DT")
            dr("Tag") = "a"
            dr("Thumbnail") = objMain.imglstMain.Images.Item(dr("Icon"))
            dt.Rows.Add(dr)
            dr = dt.NewRow()

            If Environment.OSVersion.ToString = "Microsoft Windows NT 6.0.6000.0" Then
                mypath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                mystring = mypath.Substring(0, (mypath.LastIndexOf("\")))
                dr("Name") = mystring.Substring((mystring.LastIndexOf("\")) + 1)
                dr("Path") = mypath.Substring(0, (mypath.LastIndexOf("\")))


                dr("ID") = mypath.Substring(0, (mypath.LastIndexOf("\")))
            Else
                dr("Name") = "My Documents"
                dr("Path") = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

                dr("ID") = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End If

            dr("Icon") = 25
            dr("Tag") = "a"
            dr("Thumbnail") = objMain.imglstMain.Images.Item(dr("Icon"))
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr("Name") = "My Computer"
            ' Path and ID hold a "::" shell string rather than a drive path. The network listing
            ' above skips items whose paths contain "::".
            dr("Path") = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
            dr("ID") = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"

            dr("Icon") = GetIconIDX("MC")
            dr("Tag") = "a"
            dr("Thumbnail") = objMain.imglstMain.Images.Item(dr("Icon"))

            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr("Name") = "My Network Places"
            dr("Path") = "::{208D2C60-3AEA-1069-A2D7-08002B30309D}"
            dr("ID") = "::{208D2C60-3AEA-1069-A2D7-08002B30309D}"

            dr("Icon") = GetIconIDX("MN")
            dr("Tag") = "a"
            dr("Thumbnail") = objMain.imglstMain.Images.Item(dr("Icon"))
            ' Of the four root rows, only this one has FLAGICON set to -1.
            dr("FLAGICON") = -1
            dt.Rows.Add(dr)


            Me.gdExplorer.DataSource = dt
            objMain.ActiveTable = dt

            gdExplorer.RepositoryItems.Add(iconCombo)
            gvExplorer.Columns("Icon").ColumnEdit = iconCombo
            gvExplorer.Columns("Icon").VisibleIndex = 0
            ' A VisibleIndex of -1 hides FLAGICON in the view while the column stays in the table.
            gvExplorer.Columns("FLAGICON").VisibleIndex = -1
            objMain.gvActiveView = Me.gvExplorer
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Lists each logical drive as a row tagged "z", asking WMI for each drive's DriveType.
    ''' </summary>
    Private Sub FillMycomputer()
        Try
            Dim localdrives() As String
            Dim j As Integer
            Dim dr As DataRow
            Dim dt As DataTable
            Dim oMc As System.Management.ManagementObject
            Dim dtype As String

            localdrives = Directory.GetLogicalDrives

            dt = GridTable()
            For j = 0 To localdrives.Length - 1
                ' The device id is the first two characters of the drive root, so "C:\" queries
                ' win32_logicaldisk.deviceid='C:'.
                oMc = New System.Management.ManagementObject("win32_logicaldisk.deviceid='" + localdrives(j).Substring(0, 2) + "'")
                Try
                    oMc.Get()
                    dtype = oMc.Item("DriveType").ToString
                Finally
                    oMc.Dispose()
                End Try
                dr = dt.NewRow()
                dr("Name") = localdrives(j)
                ' Only codes "3" and "4" set Type, to "Local Disk" and "Network Drive"; every
                ' other code leaves Type empty.
                Select Case dtype
                    Case "0"
                    Case "1"
                    Case "2"
                    Case "3"
                        dr("Type") = "Local Disk"
                    Case "4"
                        dr("Type") = "Network Drive"
                    Case "5"
                    Case "6"
                End Select
                dr("Path") = localdrives(j)
                dr("Icon") = GetLocalIcon(localdrives(j))
                dr("Tag") = "z"
                dr("Thumbnail") = objMain.imglstMain.Images.Item(dr("Icon"))
                dr("FLAGICON") = -1
                dt.Rows.Add(dr)
            Next

            Me.gdExplorer.DataSource = dt
            objMain.ActiveTable = dt

            gdExplorer.RepositoryItems.Add(iconCombo)
            gvExplorer.Columns("Icon").OptionsColumn.AllowEdit = True
            gvExplorer.Columns("Icon").ColumnEdit = iconCombo
            gvExplorer.Columns("Icon").OptionsColumn.AllowEdit = False

            gvExplorer.Columns("Icon").VisibleIndex = 0
            gvExplorer.Columns("FLAGICON").VisibleIndex = -1
            objMain.gvActiveView = Me.gvExplorer
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns a new, empty table with the 35 columns the fill methods write into. Each call gives
    ''' a separate table, so binding a new one leaves any earlier grid source untouched. Icon,
    ''' Thumbnail, FLAGICON, Prev and Next are typed Object, so Icon can take integer indices and
    ''' Thumbnail can take Image values. Dates are DateTime, and Size and PageCount are Double. If
    ''' building the table throws, the error is logged and the function returns Nothing.
    ''' </summary>
    Public Function GridTable() As DataTable
        Try
            Dim dt As New DataTable
            ' dcs(34) declares 35 slots, 0 through 34, and each is filled below before AddRange.
            Dim dcs(34) As DataColumn
            dcs(0) = New DataColumn("Name", Type.GetType("System.String"))
            dcs(1) = New DataColumn("Description", Type.GetType("System.String"))
            dcs(2) = New DataColumn("Display Size", Type.GetType("System.String"))
            dcs(3) = New DataColumn("Created Date", Type.GetType("System.DateTime"))
            dcs(4) = New DataColumn("Modified Date", Type.GetType("System.DateTime"))
            dcs(5) = New DataColumn("Accessed Date", Type.GetType("System.DateTime"))
            dcs(6) = New DataColumn("Path", Type.GetType("System.String"))
            dcs(7) = New DataColumn("Version", Type.GetType("System.String"))
            dcs(8) = New DataColumn("Icon", Type.GetType("System.Object"))
            dcs(9) = New DataColumn("Check Out", Type.GetType("System.String"))
            dcs(10) = New DataColumn("Tag", Type.GetType("System.String"))
            dcs(11) = New DataColumn("Size", Type.GetType("System.Double"))
            dcs(12) = New DataColumn("Type", Type.GetType("System.String"))
            dcs(13) = New DataColumn("ID", Type.GetType("System.String"))
            dcs(14) = New DataColumn("Thumbnail", Type.GetType("System.Object"))
            dcs(15) = New DataColumn("Notes", Type.GetType("System.String"))
            dcs(16) = New DataColumn("LinkTo", Type.GetType("System.String"))
            dcs(17) = New DataColumn("Extension", Type.GetType("System.String"))
            dcs(18) = New DataColumn("Out By", Type.GetType("System.String"))
            dcs(19) = New DataColumn("PageCount", Type.GetType("System.Double"))
            dcs(20) = New DataColumn("FLAGICON", Type.GetType("System.Object"))
            dcs(21) = New DataColumn("FLAGNAME", Type.GetType("System.String"))
            dcs(22) = New DataColumn("SectionName", Type.GetType("System.String"))
            dcs(23) = New DataColumn("SectionID", Type.GetType("System.String"))
            dcs(24) = New DataColumn("FOLDERHEADERID", Type.GetType("System.String"))
            dcs(25) = New DataColumn("Prev", Type.GetType("System.Object"))
            dcs(26) = New DataColumn("Next", Type.GetType("System.Object"))
            dcs(27) = New DataColumn("PageNo", Type.GetType("System.String"))
            dcs(28) = New DataColumn("VersionNotes", Type.GetType("System.String"))
            dcs(29) = New DataColumn("Owner", Type.GetType("System.String"))
            dcs(30) = New DataColumn("Urights", Type.GetType("System.String"))
            dcs(31) = New DataColumn("ProfID", Type.GetType("System.String"))
            dcs(32) = New DataColumn("SEID", Type.GetType("System.String"))
            dcs(33) = New DataColumn("OWNERID", Type.GetType("System.String"))
            dcs(34) = New DataColumn("Location", Type.GetType("System.String"))
            dt.Columns.AddRange(dcs)
            Return dt
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
End Class
End Namespace
