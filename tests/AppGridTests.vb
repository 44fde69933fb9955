Imports Xunit
Imports DranoLia
Imports DranoLia.MainModule
Imports FirebirdSql.Data.FirebirdClient
Imports Docs = Tests.AppDocumentsTests

' 002 App: editing in place in the main window's tree and grid and in the forms' grids, driven as
' the screen drives them (menu item, text typed into the editor that opens, Enter), on DVPro.FDB.
<Collection("DVPro client")>
Public Class AppGridTests

    ' The control holding the keyboard focus inside c.
    Private Shared Function Focused(c As Control) As Control
        For Each ch As Control In c.Controls
            If ch.ContainsFocus Then Return If(Focused(ch), ch)
        Next
        Return Nothing
    End Function

    ' The start, with the vault's root shown (a folder an earlier test removed is not).
    Private Shared Sub Start()
        Docs.Start()
        objMain.trvExplorer.SetFocusedNode(objMain.trvExplorer.Nodes(0))
        objMain.FillTabPage()
    End Sub

    ' Folder folderId open in the main window in the details view (the grid), item id focused.
    Private Shared Sub Details(folderId As String, id As String)
        Docs.OpenFolder(folderId, id)
        If blnthumbnail Then
            Docs.Handler(objMain, "tbtnThumbnail_ItemClick")
            Docs.OpenFolder(folderId, id)
        End If
    End Sub

    ' Types text into the editor that has the focus in c and presses Enter there (the key goes
    ' through the control's key processing, then to the control, as the message loop hands it on).
    Private Shared Sub Type(c As Control, text As String)
        Application.DoEvents()
        Dim box As Control = Focused(c)
        Assert.IsAssignableFrom(Of TextBoxBase)(box)
        box.Text = text
        Dim m As System.Windows.Forms.Message = System.Windows.Forms.Message.Create(box.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)
        If Not box.PreProcessMessage(m) Then Send(box, &H100, Keys.Enter, 0)
        Application.DoEvents()
    End Sub

    ' Sends a window message to control c, as the message loop hands it on.
    Private Shared Sub Send(c As Control, msg As Integer, wParam As Integer, lParam As Integer)
        Dim m As System.Windows.Forms.Message = System.Windows.Forms.Message.Create(c.Handle, msg, New IntPtr(wParam), New IntPtr(lParam))
        GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, New Object() {m})
        Application.DoEvents()
    End Sub

    ' Edit > Rename on a folder's grid row (details view) opens the Name cell's editor; the
    ' name typed there renames the folder. A folder whose rename on its thumbnail fails shows its
    ' saved name again. A file renamed there with its extension typed in other letters keeps one
    ' extension.
    <Fact>
    Public Sub RenameInGrid()
        Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "renamegrid" & Guid.NewGuid().ToString("N"))
        Try
            cab = Docs.NewCabinet("Rename grid " & Guid.NewGuid().ToString("N").Substring(0, 8))
            Assert.Empty(Docs.NewFolder(cab(1), "Old name"))
            Dim id As String = CStr(Docs.Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @p0", cab(1)))
            Details(cab(1), id)
            blnClickOnGrid = True
            Docs.Handler(objMain, "mnuRename_ItemClick")
            Type(objMain.gvActiveView.GridControl, "New name")
            Assert.Equal("New name", CStr(Docs.Scalar("select FOLDERNAME from FOLDERSTRUCTURE where FOLDERID = @p0", id)))

            ' Renamed on its thumbnail while another user's open change holds the folder's row, the
            ' save fails: the row and the tile show the saved name again.
            Docs.Handler(objMain, "tbtnThumbnail_ItemClick")
            Docs.OpenFolder(cab(1), id)
            Dim tile As UCth = objMain.tcMain.SelectedTabPage.Controls("pnlThControl").Controls("pnlWindow").Controls.OfType(Of UCth)().Single(Function(t) t.Fid = id)
            WhileRowIsHeld(id, Sub()
                                   tile.Focus()
                                   blnClickOnGrid = True
                                   Docs.Handler(objMain, "mnuRename_ItemClick")
                                   Docs.Answering(Sub() Type(tile, "Held name"))
                               End Sub)
            Assert.Equal("New name", CStr(Docs.Scalar("select FOLDERNAME from FOLDERSTRUCTURE where FOLDERID = @p0", id)))
            Assert.Equal("New name", CStr(objMain.gvActiveView.GetFocusedRowCellValue("Name")))
            Assert.Equal("New name", tile.lblName.Text)

            Docs.ImportInto(Docs.TreePath(cab(1)), Docs.SourceFiles(dir))
            id = Docs.FileId(cab(1), "one.txt")
            Details(cab(1), id)
            objMain.gvActiveView.GridControl.Focus()
            blnClickOnGrid = True
            Docs.Handler(objMain, "mnuRename_ItemClick")
            Type(objMain.gvActiveView.GridControl, "uno.TXT")
            Assert.Equal("uno.TXT", CStr(Docs.Scalar("select FILENAME from CONTAINER where FILEID = @p0", id)))
        Finally
            If cab IsNot Nothing Then Docs.RemoveCabinet(cab(0))
            If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ' Runs act while another user's open change holds the folder's row, so the client's save fails.
    Private Shared Sub WhileRowIsHeld(ByVal id As String, ByVal act As Action)
        Using con As New FbConnection(connectionString)
            con.Open()
            Using tr As FbTransaction = con.BeginTransaction(), cmd As New FbCommand("update FOLDERSTRUCTURE set FOLDERNAME = FOLDERNAME where FOLDERID = @p0", con, tr)
                cmd.Parameters.AddWithValue("@p0", id)
                cmd.ExecuteNonQuery()
                act()
            End Using
        End Using
    End Sub

    ' Rename in the tree's menu on a folder node opens the node's editor; the name typed there
    ' renames the folder (the main window's tree CellValueChanged). When the save fails, the node
    ' shows the saved name again.
    <Fact>
    Public Sub RenameInTree()
        Start()
        Dim cab() As String = Nothing
        Try
            cab = Docs.NewCabinet("Rename tree " & Guid.NewGuid().ToString("N").Substring(0, 8))
            Assert.Empty(Docs.NewFolder(cab(1), "Old name"))
            Dim id As String = CStr(Docs.Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @p0", cab(1)))
            objMain.trvExplorer.SetFocusedNode(Docs.TreeNode(id))
            Docs.Handler(objMain, "popRenameTree_ItemClick")
            Type(objMain.trvExplorer, "Tree name")
            Assert.Equal("Tree name", CStr(Docs.Scalar("select FOLDERNAME from FOLDERSTRUCTURE where FOLDERID = @p0", id)))
            Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = Docs.TreeNode(id)
            objMain.trvExplorer.SetFocusedNode(node)
            WhileRowIsHeld(id, Sub()
                                   Docs.Handler(objMain, "popRenameTree_ItemClick")
                                   Type(objMain.trvExplorer, "Held name")
                               End Sub)
            Assert.Equal("Tree name", CStr(Docs.Scalar("select FOLDERNAME from FOLDERSTRUCTURE where FOLDERID = @p0", id)))
            Assert.Equal("Tree name", node.GetDisplayText(0))
        Finally
            If cab IsNot Nothing Then Docs.RemoveCabinet(cab(0))
        End Try
    End Sub

    ' clsGrid.deleteRow with no row selected removes the grid row of the id given: past the ".."
    ' row, and as the first row when a filter hides the ".." row.
    <Fact>
    Public Sub DeleteRowTakesTheFirstRow()
        Start()
        Dim cab() As String = Nothing
        Try
            cab = Docs.NewCabinet("Delete row " & Guid.NewGuid().ToString("N").Substring(0, 8))
            Assert.Empty(Docs.NewFolder(cab(1), "One"))
            Assert.Empty(Docs.NewFolder(cab(1), "Two"))
            Dim one As String = CStr(Docs.Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @p0 and FOLDERNAME = 'One'", cab(1)))
            Dim two As String = CStr(Docs.Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @p0 and FOLDERNAME = 'Two'", cab(1)))
            Details(cab(1), one)
            Dim grid As New clsGrid
            objMain.gvActiveView.ClearSelection()
            grid.deleteRow(one)
            Assert.Equal(2, objMain.gvActiveView.RowCount)
            objMain.gvActiveView.ActiveFilterString = "[Name] = 'Two'"
            objMain.gvActiveView.ClearSelection()
            Assert.Equal(two, Convert.ToString(objMain.gvActiveView.GetRowCellValue(0, "ID")))
            grid.deleteRow(two)
            Assert.Equal(0, objMain.gvActiveView.RowCount)
        Finally
            objMain.gvActiveView.ActiveFilterString = ""
            If cab IsNot Nothing Then Docs.RemoveCabinet(cab(0))
        End Try
    End Sub

    ' A file with a second version (checked in); in frmVersionViewer the notes menu opens
    ' version 1's note editor and the note typed there is stored.
    <Fact>
    Public Sub VersionNote()
        Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "versionnote" & Guid.NewGuid().ToString("N"))
        Try
            cab = Docs.NewCabinet("Version note grid " & Guid.NewGuid().ToString("N").Substring(0, 8))
            Docs.ImportInto(Docs.TreePath(cab(1)), Docs.SourceFiles(dir))
            Dim one As String = Docs.FileId(cab(1), "one.txt")
            Docs.NewVersion(cab(1), one, dir & "out", "version two", "second")

            Dim v As New frmVersionViewer(one)
            v.Show()
            Application.DoEvents()
            v.gvVersion.FocusedRowHandle = v.gvVersion.LocateByValue("VERSION", 1)
            Docs.Handler(v, "popEditNotes_ItemClick")
            Type(v.gdVersion, "the first one")
            v.Dispose()
            Assert.Equal("the first one", CStr(Docs.Scalar("select VERSIONNOTE from FILEVERSION where FILEID starting with @p0 and VERSION = 1", one)))
        Finally
            If cab IsNot Nothing Then Docs.RemoveCabinet(cab(0))
            If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
            If IO.Directory.Exists(dir & "out") Then IO.Directory.Delete(dir & "out", True)
        End Try
    End Sub

    ' In the import form a new value typed into a property's cell is shown there and stored
    ' with the imported files.
    <Fact>
    Public Sub ImportPropertyValueTyped()
        Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "importgrid" & Guid.NewGuid().ToString("N"))
        Dim author As String = "Author " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim shown As String = Nothing
        Try
            cab = Docs.NewCabinet("Import grid " & Guid.NewGuid().ToString("N").Substring(0, 8))
            Docs.ImportInto(Docs.TreePath(cab(1)), Docs.SourceFiles(dir), Sub(af)
                                                                             af.gvProp.FocusedRowHandle = af.gvProp.LocateByValue("PROPERTYNAME", "Author")
                                                                             af.gvProp.FocusedColumn = af.gvProp.Columns("DEFAULTVALUE")
                                                                             af.gvProp.ShowEditor()
                                                                             Type(af.gdProp, author)
                                                                             shown = CStr(af.gdProp.Controls.OfType(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of DataGridView)()).Single().CurrentCell.FormattedValue)
                                                                         End Sub)
            Assert.Equal(author, shown)
            Assert.Equal(author, CStr(Docs.Scalar("select PROPERTYVALUE from FILEPROFILE where FILEID = @p0 and PROPERTYID = 'PR0001'", Docs.FileId(cab(1), "one.txt"))))
        Finally
            If cab IsNot Nothing Then Docs.RemoveCabinet(cab(0))
            Docs.Exec("delete from PROPERTYVALUE where PROPERTYVALUE = @p0", author)
            If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ' In Options a click on a node of the left tree shows its page, and so does an arrow key.
    <Fact>
    Public Sub OptionsTreeSwitchesPage()
        Start()
        Dim f As New frmOptions
        Try
            f.Show()
            Application.DoEvents()
            Dim tv As TreeView = f.trvOptions.Controls.OfType(Of TreeView)().Single()
            Dim tasks As TreeNode = tv.Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "Tasks")
            Dim p As Point = New Point(tasks.Bounds.X + 5, tasks.Bounds.Y + tasks.Bounds.Height \ 2)
            Send(tv, &H201, 1, (p.Y << 16) Or p.X)
            Send(tv, &H202, 0, (p.Y << 16) Or p.X)
            Assert.Equal(2, f.tcOptions.SelectedTabPageIndex)
            Send(tv, &H100, Keys.Down, 0)
            Send(tv, &H101, Keys.Down, 0)
            Assert.Equal("Profiles/Properties", f.lblSelectedBar.Text)
        Finally
            f.Dispose()
        End Try
    End Sub

    ' A personal task with two documents on the main window's Tasks tab: its title is
    ' drawn on the focused row (clsTask draws it itself), and a click on its documents cell lists
    ' both documents in the main window's list.
    <Fact>
    Public Sub TaskDocumentsListedFromTheTasksTab()
        Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "tasksgrid" & Guid.NewGuid().ToString("N"))
        Dim title As String = "Task docs " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Try
            cab = Docs.NewCabinet("Tasks tab grid " & Guid.NewGuid().ToString("N").Substring(0, 8))
            Docs.ImportInto(Docs.TreePath(cab(1)), Docs.SourceFiles(dir))
            Dim t As New frmTask("Personal", Docs.FileId(cab(1), "one.txt") & "," & Docs.FileId(cab(1), "two.txt"))
            t.txtTaskTitle.Text = title
            Docs.Handler(t, "cmdSave_Click")
            t.Dispose()
            objMain.trvTask.FocusedNode = objMain.trvTask.Nodes(0)
            Docs.Handler(objMain, "tbtnTask_ItemClick")
            Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = objMain.gvActiveView
            gv.FocusedRowHandle = gv.LocateByValue("TASKTITLE", title)
            Application.DoEvents()
            Dim dgv As DataGridView = gv.GridControl.Controls.OfType(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of DataGridView)()).First()
            Dim cell As Rectangle = dgv.GetCellDisplayRectangle(dgv.Columns("colTASKTITLE").Index, gv.FocusedRowHandle, False)
            Using bmp As New Bitmap(dgv.Width, dgv.Height)
                dgv.DrawToBitmap(bmp, New Rectangle(Point.Empty, dgv.Size))
                Dim back As Color = bmp.GetPixel(cell.X + 2, cell.Y + 2)
                Assert.Equal(dgv.DefaultCellStyle.SelectionBackColor.ToArgb(), back.ToArgb())
                Assert.Contains(Enumerable.Range(cell.X + 2, cell.Width - 4).SelectMany(Function(x) Enumerable.Range(cell.Y + 2, cell.Height - 4).Select(Function(y) bmp.GetPixel(x, y).ToArgb())), Function(c) c <> back.ToArgb())
            End Using
            cell = dgv.GetCellDisplayRectangle(dgv.Columns("colFILEID").Index, gv.FocusedRowHandle, False)
            Send(dgv, &H201, 1, ((cell.Y + 5) << 16) Or (cell.X + 5))
            Send(dgv, &H202, 0, ((cell.Y + 5) << 16) Or (cell.X + 5))
            Assert.True(objMain.lbDocuments.Visible)
            Assert.Equal({"one.txt", "two.txt"}, objMain.lbDocuments.Items.Cast(Of Object)().Select(Function(i) i.ToString()).OrderBy(Function(n) n).ToArray())
        Finally
            objMain.lbDocuments.Visible = False
            Docs.Handler(objMain, "tbtnExplorer_ItemClick")
            Docs.Exec("delete from TASKDOCUMENTS where TASKID in (select TASKID from TASK where TASKTITLE = @p0)", title)
            Docs.Exec("delete from TASK where TASKTITLE = @p0", title)
            If cab IsNot Nothing Then Docs.RemoveCabinet(cab(0))
            If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ' File > Print of the grid (landscape, as it prints): the preview shows a landscape
    ' page, wider than high, on which the footer stands in the bottom margin.
    <Fact>
    Public Sub PrintPreviewShowsTheLandscapePage()
        Start()
        Dim preview As Form = Nothing
        Try
            Dim before As List(Of Form) = Application.OpenForms.OfType(Of Form)().ToList()
            Docs.Handler(objMain, "mnuPrint_ItemClick")
            preview = Application.OpenForms.OfType(Of Form)().Except(before).OfType(Of DevExpress.XtraPrinting.Preview.PrintPreviewFormEx)().Single()
            Application.DoEvents()
            Dim pc As Control = CType(preview, DevExpress.XtraPrinting.Preview.PrintPreviewFormEx).PrintControl
            Using bmp As New Bitmap(pc.Width, pc.Height)
                pc.DrawToBitmap(bmp, New Rectangle(Point.Empty, pc.Size))
                ' The page: the white pixels' bounds; the footer: the lowest dark pixel on it.
                Dim white As New List(Of Point)
                Dim lowest As Integer = -1
                For y As Integer = 0 To bmp.Height - 1
                    For x As Integer = 0 To bmp.Width - 1
                        Dim c As Color = bmp.GetPixel(x, y)
                        If c.R > 250 AndAlso c.G > 250 AndAlso c.B > 250 Then white.Add(New Point(x, y))
                    Next
                Next
                Dim page As Rectangle = Rectangle.FromLTRB(white.Min(Function(p) p.X), white.Min(Function(p) p.Y), white.Max(Function(p) p.X) + 1, white.Max(Function(p) p.Y) + 1)
                For y As Integer = page.Top To page.Bottom - 1
                    For x As Integer = page.Left To page.Right - 1
                        If bmp.GetPixel(x, y).GetBrightness() < 0.5 Then lowest = y
                    Next
                Next
                Assert.True(page.Width > page.Height, "page " & page.ToString())
                Assert.True(lowest > page.Top + page.Height * 0.85, "footer at " & lowest & " on " & page.ToString())
            End Using
        Finally
            If preview IsNot Nothing Then preview.Dispose()
        End Try
    End Sub

    ' File > Print of a folder's grid: the preview's Print, answered in the print dialog, prints
    ' to the default printer (a CUPS PDF printer); the printed PDF holds the grid's file name and
    ' the page header and footer, as the preview shows them.
    <Fact>
    Public Sub PrintedGridHoldsItsText()
        Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "print" & Guid.NewGuid().ToString("N"))
        Dim cabName As String = "Print " & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' Short enough for the Name column the page gives it (a longer name is cut with an ellipsis, as in the preview).
        Dim name As String = "pr.txt"
        ' Where cups-pdf writes (its Out setting, ${HOME} being the user's home).
        Dim conf As String = IO.File.ReadAllLines("/etc/cups/cups-pdf.conf").Select(Function(l) l.Trim()).LastOrDefault(Function(l) l.StartsWith("Out "))
        Dim home As String = IO.File.ReadAllLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(u) u(0) = Environment.UserName)(5)
        Dim outDir As String = If(conf Is Nothing, "/var/spool/cups-pdf/${USER}", conf.Substring(4).Trim()).Replace("${HOME}", home).Replace("${USER}", Environment.UserName)
        Dim printed As String = Nothing
        Dim preview As Form = Nothing
        Try
            cab = Docs.NewCabinet(cabName)
            IO.Directory.CreateDirectory(dir)
            IO.File.WriteAllText(IO.Path.Combine(dir, name), "figures")
            Docs.ImportInto(Docs.TreePath(cab(1)), New ArrayList From {IO.Path.Combine(dir, name)})
            Details(cab(1), Docs.FileId(cab(1), name))
            Dim before As New HashSet(Of String)(If(IO.Directory.Exists(outDir), IO.Directory.GetFiles(outDir, "*.pdf"), New String() {}))
            Using ans As New AppPdfTests.Answerer()
                ans.Add(Function(f) TypeOf f Is DevExpress.XtraPrinting.Preview.PrintPreviewFormEx,
                        Sub(f)
                            preview = f
                            f.Controls.OfType(Of ToolStrip)().First().Items(0).PerformClick()
                        End Sub)
                ans.Add(Function(f) f.Modal AndAlso f.AcceptButton IsNot Nothing, Sub(f) CType(f.AcceptButton, Button).PerformClick())
                Docs.Handler(objMain, "mnuPrint_ItemClick")
                Dim until As Date = Now.AddSeconds(60)
                While printed Is Nothing AndAlso Now < until
                    Application.DoEvents()
                    Threading.Thread.Sleep(100)
                    If IO.Directory.Exists(outDir) Then printed = IO.Directory.GetFiles(outDir, "*.pdf").FirstOrDefault(Function(x) Not before.Contains(x) AndAlso New IO.FileInfo(x).Length > 0)
                End While
                Assert.Empty(ans.Errors)
            End Using
            Assert.NotNull(printed)
            Threading.Thread.Sleep(500)
            Using pdf As UglyToad.PdfPig.PdfDocument = UglyToad.PdfPig.PdfDocument.Open(printed)
                Dim text As String = String.Join(" ", pdf.GetPages().Select(Function(pg) pg.Text))
                Assert.Contains(name, text)
                Assert.Contains(objMain.tcMain.SelectedTabPage.Text.Trim(), text)
                Assert.Contains(strDVTitle, text)
            End Using
        Finally
            If preview IsNot Nothing Then preview.Dispose()
            If printed IsNot Nothing Then IO.File.Delete(printed)
            If cab IsNot Nothing Then Docs.RemoveCabinet(cab(0))
            If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        End Try
    End Sub
End Class
