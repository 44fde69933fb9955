' Fills the explorer grid for places that are not ordinary folder listings: shell network folders,
' a supplied list of network names, the fixed top-level entries of the local computer, and the
' logical drives. Each fill method gets a fresh table from GridTable, adds a ".." row first where
' it has one, then adds item rows. It then binds the table to gdExplorer, stores it in
' objMain.ActiveTable, sets objMain.gvActiveView to gvExplorer and attaches iconCombo to the Icon
' column. Rows carry a Tag: "a" for the ".." row and the fixed entries, "b" for folders or network
' entries, "c" for files and "z" for drives. Icon holds a key into objMain.imglstMain, and Picture
' holds the image itself. Exceptions are written with WriteLog and shown in a message box only
' when Show_Error is set.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid
Imports System.Drawing
Imports DranoLia.clsScheduler
Imports System.Data.OleDb
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports System.Runtime.InteropServices
Imports DevExpress.XtraPrinting
Imports TaskScheduler
Imports System.Windows.Forms

Imports Microsoft.VisualBasic
Imports System.Collections
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.IO
Imports System.Resources

Namespace DranoLia
Partial Public Class clsGrid

    ''' <summary>
    ''' Lists the shell folder behind a network tree node in two passes, so folders always come
    ''' before files whatever order the shell returns. Items whose path contains "::" get no row. If
    ''' the folder cannot be opened, the method warns, moves tree focus back to the parent node and
    ''' refills the grid from that parent instead.
    ''' </summary>
    Private Sub MyNetworkPlace(ByVal path As String, ByVal node As TreeListNode)

        Dim objshell As New Shell32.ShellClass
        Dim objfolder As Shell32.Folder
        Dim objfolderitem, objfileitem As Shell32.FolderItem
        Dim strFileType As String
        Dim blnFolderstrcuture As Boolean
        Dim strFormatsize As String

        Try
            Dim newrow As DataRow
            Dim tbl As DataTable = GridTable()

            ' A first-level node is opened as the shell's network root and ignores path, and
            ' deeper nodes are opened by path.
            If node.Level = 1 Then
                objfolder = objshell.NameSpace(Shell32.ShellSpecialFolderConstants.ssfNETWORK)
            Else
                objfolder = objshell.NameSpace(path)
            End If
            ' The unused table is disposed here, and preNode is set from the new focus before
            ' FillGrid runs, so both stay in step with the parent node being shown.
            If objfolder Is Nothing Then
                XtraMessageBox.Show(Message("A78") & "'" & node("Path") & "'.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                tbl.Dispose()
                objMain.trvExplorer.FocusedNode = node.ParentNode
                preNode = objMain.trvExplorer.FocusedNode
                FillGrid(node.ParentNode)
                Return
            End If
            ' The ".." row has no Path, and its Tag "a" marks it apart from the "b" folder rows
            ' and "c" file rows.
            newrow = tbl.NewRow
            newrow("Name") = ".."
            newrow("Tag") = "a"
            newrow("Icon") = 7
            newrow("Picture") = objMain.imglstMain.Images.Item(newrow("Icon"))
            tbl.Rows.Add(newrow)

            For Each objfolderitem In objfolder.Items
                If objfolderitem.IsFolder Then
                    ' InStr returns 0 when "::" is absent, so only items with ordinary paths are
                    ' listed.
                    If InStr(objfolderitem.Path, "::", CompareMethod.Text) = 0 Then
                        newrow = tbl.NewRow()
                        newrow("Name") = objfolderitem.Name
                        newrow("Path") = objfolderitem.Path
                        newrow("Tag") = "b"
                        ' Two names get fixed icons, and all other folders get an icon by tree
                        ' depth. Under a branch other than "Computers Near Me", at level 2 (own
                        ' Folder value) or level 3 and deeper (parent's Folder value), the row
                        ' also gets a modified date and a type.
                        If objfolderitem.Name = "Computers Near Me" Then
                            newrow("Icon") = 11
                        ElseIf objfolderitem.Name = "Entire Network" Then
                            newrow("Icon") = 8
                        ElseIf node.Level = 1 Then
                            newrow("Icon") = 16
                        ElseIf node.Level = 2 Then
                            If node("Folder") = "Computers Near Me" Then
                                newrow("Icon") = 5
                            Else
                                newrow("Modified Date") = objfolderitem.ModifyDate
                                newrow("Icon") = 0
                                newrow("Type") = objfolderitem.Type
                                blnFolderstrcuture = True
                            End If
                        ElseIf node.Level >= 3 Then
                            If node.ParentNode("Folder") = "Computers Near Me" Then
                                newrow("Icon") = 16
                            Else
                                newrow("Modified Date") = objfolderitem.ModifyDate
                                newrow("Icon") = 0
                                newrow("Type") = objfolderitem.Type
                                blnFolderstrcuture = True
                            End If
                        End If
                        ' Only first-level rows get their Picture from imglstMain by icon key, and
                        ' every deeper folder shares image 1 of the card-view list.
                        If node.Level = 1 Then
                            newrow("Picture") = objMain.imglstMain.Images.Item(newrow("Icon"))
                        Else
                            newrow("Picture") = objMain.imglstcardview.Images.Item(1)
                        End If
                        tbl.Rows.Add(newrow)
                    End If
                End If
            Next objfolderitem
            For Each objfileitem In objfolder.Items
                If Not objfileitem.IsFolder Then
                    If InStr(objfileitem.Path, "::", CompareMethod.Text) = 0 Then
                        newrow = tbl.NewRow()
                        newrow("Name") = objfileitem.Name
                        newrow("Path") = objfileitem.Path
                        newrow("Tag") = "c"
                        strFileType = System.IO.Path.GetExtension(objfileitem.Path)
                        If strFileType.Trim = "" Or strFileType Is Nothing Then
                            strFileType = "Dirgh"
                        End If
                        ' The value stored here is later used as the key into imglstMain when the
                        ' card picture is composed.
                        newrow("Icon") = GetLocalIcon(objfileitem.Path)
                        blnFolderstrcuture = True
                        newrow("Type") = objfileitem.Type
                        newrow("Modified Date") = objfileitem.ModifyDate
                        ' Size is shown in whole KB, using CInt's round-half-to-even. For example,
                        ' 1536 bytes gives 1.5, which becomes "2 KB", and 512 bytes gives 0.5,
                        ' which becomes "0 KB". Any result of "0 KB" is shown as "1 KB", while
                        ' Size keeps the raw byte count for sorting.
                        strFormatsize = objfileitem.Size
                        strFormatsize = CInt(Val(strFormatsize) / 1024).ToString + " KB"
                        If strFormatsize = "0 KB" Then
                            newrow("Display Size") = "1 KB"
                        Else
                            newrow("Display Size") = strFormatsize
                        End If
                        newrow("Size") = objfileitem.Size

                        ' The file's icon is drawn unscaled at offset (16,16) onto card-view image
                        ' 2, and that composed image becomes the row's Picture. The Graphics
                        ' object is disposed once drawing is done.
                        Dim FolderImage As Image
                        Dim Graphic As Graphics
                        FolderImage = objMain.imglstMain.Images.Item(newrow("Icon"))
                        Dim Overlay As Image = objMain.imglstcardview.Images.Item(2)
                        Graphic = Graphics.FromImage(Overlay)
                        Graphic.DrawImageUnscaled(FolderImage, New Point(16, 16))
                        newrow("Picture") = Overlay
                        Graphic.Dispose()
                        tbl.Rows.Add(newrow)
                    End If
                End If
            Next objfileitem
            ' The Icon column ends up read-only, placed first, and edited through iconCombo, whose
            ' small images come from iconList.
            gdExplorer.DataSource = tbl
            objMain.ActiveTable = tbl
            iconCombo.SmallImages = iconList
            gdExplorer.RepositoryItems.Add(iconCombo)
            gvExplorer.Columns("Icon").OptionsColumn.AllowEdit = True
            gvExplorer.Columns("Icon").ColumnEdit = iconCombo
            gvExplorer.Columns.Item("Icon").OptionsColumn.AllowEdit = False
            gvExplorer.Columns.Item("Icon").VisibleIndex = 0
            objMain.gvActiveView = gvExplorer
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the grid from a list of names instead of a shell folder, with Path equal to Name for
    ''' every row. With blnChild set, entries containing a double backslash are skipped and the rest
    ''' get icon 11. Without it, the entry "Microsoft Windows Network" gets icon 9 and every other
    ''' entry gets icon 5.
    ''' </summary>
    Private Sub MyNetworkPlace(ByRef grdList As ArrayList, Optional ByVal blnChild As Boolean = False)
        Try
            Dim newrow As DataRow
            Dim tbl As DataTable = GridTable()
            newrow = tbl.NewRow()
            newrow("Name") = ".."
            newrow("Tag") = "a"
            newrow("Icon") = 7
            newrow("Picture") = objMain.imglstMain.Images.Item(newrow("Icon"))
            tbl.Rows.Add(newrow)

            For Each strItem As String In grdList
                If blnChild Then
                    ' In Visual Basic "\\" is two literal backslashes, since the language has no
                    ' escape sequences.
                    If InStr(strItem, "\\", CompareMethod.Text) = 0 Then
                        newrow = tbl.NewRow
                        newrow("Name") = strItem
                        newrow("Path") = strItem
                        newrow("Icon") = GetLocalIcon(strItem)
                        newrow("Tag") = "b"
                        ' This overwrites the GetLocalIcon value set just above, so child rows
                        ' always end with icon 11.
                        newrow("Icon") = 11
                        newrow("Picture") = objMain.imglstMain.Images.Item(newrow("Icon"))
                        tbl.Rows.Add(newrow)
                    End If
                Else
                    newrow = tbl.NewRow
                    newrow("Name") = strItem
                    newrow("Path") = strItem
                    If strItem = "Microsoft Windows Network" Then
                        newrow("Icon") = 9
                    Else
                        newrow("Icon") = 5
                    End If
                    newrow("Tag") = "b"
                    newrow("Picture") = objMain.imglstMain.Images.Item(newrow("Icon"))
                    tbl.Rows.Add(newrow)
                End If
            Next
            ' Unlike the other fill methods, this one neither adds iconCombo to RepositoryItems
            ' nor changes AllowEdit on the Icon column.
            gdExplorer.DataSource = tbl
            objMain.ActiveTable = tbl
            objMain.gvActiveView = gvExplorer
            gvExplorer.Columns("Icon").VisibleIndex = 0
            gvExplorer.Columns("Icon").ColumnEdit = iconCombo
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows four fixed entries with no ".." row: Desktop, a documents entry, My Computer and My
    ''' Network Places, all tagged "a". Path and ID hold the same value on each row.
    ''' </summary>
    Private Sub FillLocalComputer()
        Dim row As DataRow
        Try
            Dim tbl As DataTable = GridTable()

            row = tbl.NewRow()
            row("Name") = "Desktop"
            row("Path") = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            row("ID") = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            row("Icon") = GetIconIDX("DT")
            row("Tag") = "a"
            row("Picture") = objMain.imglstMain.Images.Item(row("Icon"))
            tbl.Rows.Add(row)

            row = tbl.NewRow
            If Environment.OSVersion.ToString = "Microsoft Windows NT 6.0.6000.0" Then
                Dim mdPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                Dim path As String = mdPath.Substring(0, mdPath.LastIndexOf("\"))
                row("Name") = path.Substring(path.LastIndexOf("\") + 1)
                row("Path") = mdPath.Substring(0, mdPath.LastIndexOf("\"))
                row("ID") = mdPath.Substring(0, mdPath.LastIndexOf("\"))
            Else
                row("Name") = "My Documents"
                row("Path") = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                row("ID") = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End If
            row("Icon") = GetIconIDX("MD")
            row("Tag") = "a"
            row("Picture") = objMain.imglstMain.Images.Item(row("Icon"))
            tbl.Rows.Add(row)

            row = tbl.NewRow
            row("Name") = "My Computer"
            ' Path and ID hold a "::"-prefixed shell string rather than a file-system path.
            row("Path") = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
            row("ID") = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
            row("Icon") = GetIconIDX("MC")
            row("Tag") = "a"
            row("Picture") = objMain.imglstMain.Images.Item(row("Icon"))
            tbl.Rows.Add(row)

            row = tbl.NewRow
            row("Name") = "My Network Places"
            row("Path") = "::{208D2C60-3AEA-1069-A2D7-08002B30309D}"
            row("ID") = "::{208D2C60-3AEA-1069-A2D7-08002B30309D}"
            row("Icon") = GetIconIDX("MN")
            row("Tag") = "a"
            row("Picture") = objMain.imglstMain.Images.Item(row("Icon"))
            row("FLAGICON") = -1
            tbl.Rows.Add(row)

            gdExplorer.DataSource = tbl
            objMain.ActiveTable = tbl
            gdExplorer.RepositoryItems.Add(iconCombo)
            gvExplorer.Columns("Icon").ColumnEdit = iconCombo
            gvExplorer.Columns("Icon").VisibleIndex = 0
            gvExplorer.Columns("FLAGICON").VisibleIndex = -1
            objMain.gvActiveView = gvExplorer
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Lists one row per logical drive after a ".." row. It looks up each drive through WMI to get
    ''' its drive type.
    ''' </summary>
    Private Sub FillMycomputer()
        Dim DriveName As String
        Dim newrow As DataRow
        Dim intI As Integer
        Dim TheHardDisk As System.Management.ManagementObject
        Dim Letters() As String
        Try
            Letters = System.IO.Directory.GetLogicalDrives()
            Dim tbl As DataTable = GridTable()

            newrow = tbl.NewRow()
            newrow("Name") = ".."
            newrow("Tag") = "a"
            newrow("Icon") = 7
            newrow("Picture") = objMain.imglstMain.Images.Item(newrow("Icon"))
            tbl.Rows.Add(newrow)

            For intI = 0 To Letters.Length - 1
                ' Substring(0, 2) turns a drive root such as "C:\" into "C:", the form the
                ' deviceid key uses.
                TheHardDisk = New System.Management.ManagementObject("win32_logicaldisk.deviceid='" & Letters(intI).Substring(0, 2) & "'")
                ' The Finally block disposes the WMI object even when Get fails. That failure then
                ' reaches the outer Catch and abandons the whole drive listing.
                Try
                    TheHardDisk.Get()
                    DriveName = TheHardDisk("DriveType").ToString()
                Finally
                    TheHardDisk.Dispose()
                End Try
                newrow = tbl.NewRow()
                newrow("Name") = Letters(intI)
                ' Only codes "3" and "4" set a Type, and every other code leaves Type empty.
                Select Case DriveName
                    Case "0"
                    Case "1"
                    Case "2"
                    Case "3"
                        newrow("Type") = "Local Disk"
                    Case "4"
                        newrow("Type") = "Network Drive"
                    Case "5"
                    Case "6"
                End Select
                newrow("Path") = Letters(intI)
                newrow("Icon") = GetLocalIcon(Letters(intI))
                ' Tag "z" marks drive rows, as distinct from the "a", "b" and "c" rows built
                ' elsewhere.
                newrow("Tag") = "z"
                newrow("Picture") = objMain.imglstMain.Images.Item(newrow("Icon"))
                newrow("FLAGICON") = -1
                tbl.Rows.Add(newrow)
            Next
            gdExplorer.DataSource = tbl
            objMain.ActiveTable = tbl
            gdExplorer.RepositoryItems.Add(iconCombo)
            gvExplorer.Columns("Icon").OptionsColumn.AllowEdit = True
            gvExplorer.Columns("Icon").ColumnEdit = iconCombo
            gvExplorer.Columns.Item("Icon").OptionsColumn.AllowEdit = False
            gvExplorer.Columns.Item("Icon").VisibleIndex = 0
            gvExplorer.Columns.Item("FLAGICON").VisibleIndex = -1
            objMain.gvActiveView = gvExplorer
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Creates an empty table with the 23 columns, indexed 0 to 22, that every fill method writes
    ''' by name. Icon, Thumbnail, Picture and FLAGICON are Object so they can hold either an
    ''' image-list key or an image. Size and PageCount are Double, and the three dates are DateTime.
    ''' If construction throws, the error is logged and the function returns Nothing.
    ''' </summary>
    Public Function GridTable() As DataTable
        Try
            Dim strColumns As DataColumn()
            Dim FileTable As New DataTable
            strColumns = New DataColumn(22) {}
            strColumns(0) = New DataColumn("Name", System.Type.GetType("System.String"))
            strColumns(1) = New DataColumn("Description", System.Type.GetType("System.String"))
            strColumns(2) = New DataColumn("Display Size", System.Type.GetType("System.String"))
            strColumns(3) = New DataColumn("Created Date", System.Type.GetType("System.DateTime"))
            strColumns(4) = New DataColumn("Modified Date", System.Type.GetType("System.DateTime"))
            strColumns(5) = New DataColumn("Accessed Date", System.Type.GetType("System.DateTime"))
            strColumns(6) = New DataColumn("Path", System.Type.GetType("System.String"))
            strColumns(7) = New DataColumn("Version", System.Type.GetType("System.String"))
            strColumns(8) = New DataColumn("Icon", System.Type.GetType("System.Object"))
            strColumns(9) = New DataColumn("Check Out", System.Type.GetType("System.String"))
            strColumns(10) = New DataColumn("Tag", System.Type.GetType("System.String"))
            strColumns(11) = New DataColumn("Size", System.Type.GetType("System.Double"))
            strColumns(12) = New DataColumn("Type", System.Type.GetType("System.String"))
            strColumns(13) = New DataColumn("ID", System.Type.GetType("System.String"))
            strColumns(14) = New DataColumn("Thumbnail", System.Type.GetType("System.Object"))
            strColumns(15) = New DataColumn("Notes", System.Type.GetType("System.String"))
            strColumns(16) = New DataColumn("LinkTo", System.Type.GetType("System.String"))
            strColumns(17) = New DataColumn("Picture", System.Type.GetType("System.Object"))
            strColumns(18) = New DataColumn("Extension", System.Type.GetType("System.String"))
            strColumns(19) = New DataColumn("Out By", System.Type.GetType("System.String"))
            strColumns(20) = New DataColumn("PageCount", System.Type.GetType("System.Double"))
            strColumns(21) = New DataColumn("FLAGICON", System.Type.GetType("System.Object"))
            strColumns(22) = New DataColumn("FLAGNAME", System.Type.GetType("System.String"))
            FileTable.Columns.AddRange(strColumns)
            Return FileTable
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function
End Class
End Namespace
