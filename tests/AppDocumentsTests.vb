Imports Xunit
Imports Microsoft.Win32
Imports DranoLia
Imports DranoLia.MainModule
Imports FirebirdSql.Data.FirebirdClient

' 002 App: cabinets and folders, import, check-out and check-in, versions and purge, the recycle
' bin and the audit events through the client's own forms and classes, on DVPro.FDB and the store
' (<DocsLocation>Docs). Needs the install step, Firebird, Xvfb, MONO_IOMAP=all, and the schema's
' ADDAUDITTRAIL, RECYCLEBIN.NAMEPATH and GETPATH of a deleted item.
' Every test makes its own cabinet (unique name) and removes its rows and files at the end.
<Collection("DVPro client")>
Public Class AppDocumentsTests

    ' The start behind the licence check, as AppTests runs it (messages, settings, ServerLogin,
    ' main window), plus the store connection the main window makes (mySocket).
    Friend Shared Sub Start()
        If objMain IsNot Nothing AndAlso Not objMain.IsDisposed AndAlso objDB IsNot Nothing Then Return
        xmldoc.Load(New IO.StreamReader(GetType(frmMain).Assembly.GetManifestResourceStream(GetType(MainModule), "message.xml")))
        CheckXMLFile()
        strSoftVersion = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("version")
        Assert.True(ServerLogin(False, False))
        InitializePrinter()
        objMain = New frmMain
        LoadImages(objMain)
        objMain.Show()
        Application.DoEvents()
        mySocket = New clsClientSocket
    End Sub

    Friend Shared Function Scalar(sql As String, ParamArray values() As Object) As Object
        Using con As New FbConnection(connectionString)
            con.Open()
            Using cmd As New FbCommand(sql, con)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Dim o As Object = cmd.ExecuteScalar()
                Return If(o Is DBNull.Value, Nothing, o)
            End Using
        End Using
    End Function

    Friend Shared Sub Exec(sql As String, ParamArray values() As Object)
        Using con As New FbConnection(connectionString)
            con.Open()
            Using cmd As New FbCommand(sql, con)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' Calls a form's (private) handler the way its control would.
    Friend Shared Sub Handler(target As Object, name As String, Optional e As EventArgs = Nothing)
        Dim m As Reflection.MethodInfo = target.GetType().GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
        Dim arg As Object = If(e, EventArgs.Empty)
        If Not m.GetParameters()(1).ParameterType.IsInstanceOfType(arg) Then arg = Nothing
        m.Invoke(target, New Object() {Nothing, arg})
    End Sub

    ' Runs action while a timer answers every modal dialog the code opens (message boxes): the
    ' captions and texts it closed are returned.
    Friend Shared Function Answering(action As Action, Optional answer As DialogResult = DialogResult.OK) As List(Of String)
        Dim seen As New List(Of String)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then
                                       Dim txt As String = f.Text
                                       Dim fld As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                       If fld IsNot Nothing Then txt &= "|" & CStr(fld.GetValue(f))
                                       seen.Add(txt)
                                       f.DialogResult = answer
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return seen
    End Function

    ' A new cabinet made through frmNewCabinetFolder; returns the cabinet id and its root folder id.
    Friend Shared Function NewCabinet(name As String) As String()
        Dim f As New frmNewCabinetFolder(False, "")
        f.Show()
        f.txtName.Text = name
        ' Every event audited (the audit tab's "all").
        f.chkAll.Checked = True
        Handler(f, "cmdSave_Click")
        f.Dispose()
        Dim dr As String = CStr(Scalar("select DRAWERID from DRAWER where DRAWERNAME = @p0", name))
        Assert.NotNull(dr)
        Return New String() {dr, CStr(Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @p0", dr))}
    End Function

    ' A new folder made through frmNewCabinetFolder; with columns > 0 that many file properties are
    ' added to its grid columns (chosen gets the column count, then the property ids). Returns the
    ' messages shown.
    Friend Shared Function NewFolder(parentId As String, name As String, Optional columns As Integer = 0, Optional chosen As List(Of String) = Nothing) As List(Of String)
        Dim f As New frmNewCabinetFolder(True, parentId)
        f.Show()
        f.txtName.Text = name
        For c As Integer = 1 To columns
            Handler(f, "gdAvailProp_Click")
            f.gvAvailProp.ClearSelection()
            f.gvAvailProp.FocusedRowHandle = 0
            f.gvAvailProp.SelectRow(0)
            chosen.Add(CStr(f.gvAvailProp.GetRowCellValue(0, f.gvAvailProp.Columns(0))))
            Handler(f, "cmdAddProperty_Click")
        Next
        If chosen IsNot Nothing Then chosen.Insert(0, CStr(f.gvAssgProp.RowCount))
        Dim seen As List(Of String) = Answering(Sub() Handler(f, "cmdSave_Click"))
        f.Dispose()
        Return seen
    End Function

    ' Removes a test cabinet: its rows in every table that names its folders and files, and the
    ' store folder of the cabinet.
    Friend Shared Sub RemoveCabinet(drawerId As String)
        If drawerId Is Nothing Then Return
        Dim folders As New List(Of String)
        Dim files As New List(Of String)
        Using con As New FbConnection(connectionString)
            con.Open()
            Dim todo As New Queue(Of String)
            Using cmd As New FbCommand("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @h", con)
                cmd.Parameters.AddWithValue("@h", drawerId)
                Using rd = cmd.ExecuteReader()
                    While rd.Read() : todo.Enqueue(CStr(rd(0))) : End While
                End Using
            End Using
            While todo.Count > 0
                Dim fd As String = todo.Dequeue()
                folders.Add(fd)
                Using cmd As New FbCommand("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @h", con)
                    cmd.Parameters.AddWithValue("@h", fd)
                    Using rd = cmd.ExecuteReader()
                        While rd.Read() : todo.Enqueue(CStr(rd(0))) : End While
                    End Using
                End Using
                Using cmd As New FbCommand("select FILEID from CONTAINER where FOLDERID = @h", con)
                    cmd.Parameters.AddWithValue("@h", fd)
                    Using rd = cmd.ExecuteReader()
                        While rd.Read() : files.Add(CStr(rd(0))) : End While
                    End Using
                End Using
            End While
            Dim run = Sub(sql As String, id As String)
                          Using cmd As New FbCommand(sql, con)
                              cmd.Parameters.AddWithValue("@id", id)
                              cmd.ExecuteNonQuery()
                          End Using
                      End Sub
            For Each fl As String In files
                run("delete from FILEVERSION where FILEID starting with @id", fl)
                run("delete from FILEPROFILE where FILEID = @id", fl)
                run("delete from AUDITTRAIL where FILEID = @id", fl)
                run("delete from AUDITEVENT where FILEID starting with @id", fl)
                run("delete from RECYCLEBIN where FILE_FOLDERID = @id", fl)
                run("delete from FLAGASSIGN where FILEID = @id", fl)
                run("delete from CONTAINER where FILEID = @id", fl)
            Next
            For Each fd As String In folders
                For Each t As String In {"FOLDERRIGHT", "FOLDERSETTING", "FOLDERPROFILE", "RECYCLEBIN"}
                    run("delete from " & t & " where " & If(t = "RECYCLEBIN", "FILE_FOLDERID", "FOLDERID") & " = @id", fd)
                Next
                run("delete from AUDITTRAIL where FILEID = @id or FOLDERID = @id", fd)
                run("delete from FOLDERSTRUCTURE where FOLDERID = @id", fd)
            Next
            run("delete from DRAWER where DRAWERID = @id", drawerId)
        End Using
        For Each fd As String In folders
            Dim p As String = IO.Path.Combine(strDocsPath, fd)
            If IO.Directory.Exists(p) Then IO.Directory.Delete(p, True)
        Next
    End Sub

    ' Opens folder parentId in the main window (tree and grid, as a click on its node does) and
    ' returns the grid row of item id.
    Friend Shared Function OpenFolder(parentId As String, id As String) As DataRow
        EditHashTable(parentId, True)
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In objMain.trvExplorer.Nodes
            If CStr(n.Tag) = "DV" Then
                objMain.RefreshTree(n)
                node = Find(n, parentId)
            End If
        Next
        Assert.NotNull(node)
        objMain.trvExplorer.SetFocusedNode(node)
        objMain.FillTabPage()
        Application.DoEvents()
        For h As Integer = 0 To objMain.gvActiveView.RowCount - 1
            If Convert.ToString(objMain.gvActiveView.GetRowCellValue(h, "ID")) = id Then
                objMain.gvActiveView.FocusedRowHandle = h
                Return objMain.gvActiveView.GetDataRow(h)
            End If
        Next
        Throw New Xunit.Sdk.XunitException("no grid row for " & id)
    End Function

    ' The main window's tree node of a cabinet or folder.
    Friend Shared Function TreeNode(id As String) As DevExpress.XtraTreeList.Nodes.TreeListNode
        For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In objMain.trvExplorer.Nodes
            If CStr(n.Tag) = "DV" Then
                objMain.RefreshTree(n)
                Dim node = Find(n, id)
                If node IsNot Nothing Then Return node
            End If
        Next
        Return Nothing
    End Function

    ' The id path of a cabinet or folder as the main window's tree holds it (column Path).
    Friend Shared Function TreePath(id As String) As String
        Return CStr(TreeNode(id)("Path"))
    End Function

    Private Shared Function Find(n As DevExpress.XtraTreeList.Nodes.TreeListNode, id As String) As DevExpress.XtraTreeList.Nodes.TreeListNode
        If Convert.ToString(n.Tag) = id OrElse Convert.ToString(n(1)) = id Then Return n
        n.Expanded = True
        For Each c As DevExpress.XtraTreeList.Nodes.TreeListNode In n.Nodes
            Dim r = Find(c, id)
            If r IsNot Nothing Then Return r
        Next
        Return Nothing
    End Function

    Private Shared Function Unique(prefix As String) As String
        Return prefix & " " & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ' A new cabinet and two folders in it (NEWDRAWER, NEWFOLDER, UGRIGHT), a duplicate and an
    ' empty folder name refused, a folder renamed in its properties (frmEditCabinetFolder), one
    ' deleted to the recycle bin (clsDeleteFileFolders).
    <Fact>
    Public Sub CabinetsAndFolders()
        Start()
        Dim cab() As String = Nothing
        Try
            Dim cabName As String = Unique("Folders cabinet")
            cab = NewCabinet(cabName)
            Assert.StartsWith("FD", cab(1))
            ' The same cabinet name again (any case): refused, no second cabinet.
            Dim again As New frmNewCabinetFolder(False, "")
            again.Show()
            again.txtName.Text = cabName.ToUpper()
            Assert.Single(Answering(Sub() Handler(again, "cmdSave_Click")))
            again.Dispose()
            Assert.Equal(1, CInt(Scalar("select count(*) from DRAWER where upper(DRAWERNAME) = @p0", cabName.ToUpper())))

            ' Two folders, the first with two grid columns of its own (UPDATECOLOUMNCHOSER).
            Dim names As String() = {Unique("Letters"), Unique("Invoices")}
            Dim columns As New List(Of String)
            Assert.Empty(NewFolder(cab(1), names(0), 2, columns))
            Assert.Empty(NewFolder(cab(1), names(1)))
            Dim ids As New List(Of String)
            For Each n As String In names
                Dim id As String = CStr(Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERNAME = @p0 and FOLDERHEADER = @p1 and FOLDERDELETEFLAG = 'N'", n, cab(1)))
                Assert.NotNull(id)
                ids.Add(id)
                ' The creator's rights (UGRIGHT): all nine rights, stored upper case.
                Assert.Equal("YYYYYYYYY", CStr(Scalar("select RIGHTFLAG from FOLDERRIGHT where FOLDERID = @p0 and USERID = @p1", id, strUserId)))
            Next
            ' The folder's columns: the defaults, then the two properties, numbered from 1.
            Dim count As Integer = CInt(columns(0))
            Assert.Equal(count, CInt(Scalar("select count(*) from FOLDERSETTING where FOLDERID = @p0 and USERID = @p1 and PROPERTYID <> 'TH0000'", ids(0), strUserId)))
            For c As Integer = 1 To 2
                Assert.Equal(count - 2 + c, CInt(Scalar("select ORDERID from FOLDERSETTING where FOLDERID = @p0 and PROPERTYID = @p1 and USERID = @p2", ids(0), columns(c), strUserId)))
            Next
            ' The same name again under the same parent: refused with a message, no second row.
            Dim seen As List(Of String) = NewFolder(cab(1), names(0))
            Assert.Single(seen)
            Assert.Equal(1, CInt(Scalar("select count(*) from FOLDERSTRUCTURE where FOLDERNAME = @p0 and FOLDERHEADER = @p1", names(0), cab(1))))
            ' An empty name: refused with a message, nothing written.
            Dim before As Integer = CInt(Scalar("select count(*) from FOLDERSTRUCTURE where FOLDERHEADER = @p0", cab(1)))
            Assert.Single(NewFolder(cab(1), "  "))
            Assert.Equal(before, CInt(Scalar("select count(*) from FOLDERSTRUCTURE where FOLDERHEADER = @p0", cab(1))))

            ' Properties (frmEditCabinetFolder) on the grid row of the first folder: renamed; the
            ' second folder's name is refused there as a duplicate.
            Dim row As DataRow = OpenFolder(cab(1), ids(0))
            Dim renamed As String = Unique("Letters renamed")
            Dim ef As New frmEditCabinetFolder(row, False)
            ef.Show()
            ef.txtName.Text = renamed
            Assert.Empty(Answering(Sub() Handler(ef, "cmdOk_Click")))
            ef.Dispose()
            Assert.Equal(renamed, CStr(Scalar("select FOLDERNAME from FOLDERSTRUCTURE where FOLDERID = @p0", ids(0))))
            row = OpenFolder(cab(1), ids(0))
            ef = New frmEditCabinetFolder(row, False)
            ef.Show()
            ef.txtName.Text = names(1)
            Assert.NotEmpty(Answering(Sub() Handler(ef, "cmdOk_Click")))
            ef.Dispose()
            Assert.Equal(renamed, CStr(Scalar("select FOLDERNAME from FOLDERSTRUCTURE where FOLDERID = @p0", ids(0))))

            ' Customise fields (main window) on the second folder: frmEditCabinetFolder's columns,
            ' "customize" ticked and a file property added.
            objMain.trvExplorer.SetFocusedNode(TreeNode(ids(1)))
            Handler(objMain, "mnuCustomizeFields_ItemClick")
            Dim ce As frmEditCabinetFolder = DirectCast(hstfrmedit(ids(1)), frmEditCabinetFolder)
            ce.ChkPropertyDisplay.Checked = True
            Handler(ce, "gdAvailProp_Click")
            ce.gvAvailProp.ClearSelection()
            ce.gvAvailProp.FocusedRowHandle = 0
            ce.gvAvailProp.SelectRow(0)
            Dim prop As String = CStr(ce.gvAvailProp.GetRowCellValue(0, ce.gvAvailProp.Columns(0)))
            Handler(ce, "cmdAddProperty_Click")
            Dim order As Integer = ce.gvAssgProp.RowCount
            Assert.Empty(Answering(Sub() Handler(ce, "cmdOk_Click")))
            ce.Dispose()
            Assert.Equal(order, CInt(Scalar("select ORDERID from FOLDERSETTING where FOLDERID = @p0 and PROPERTYID = @p1 and USERID = @p2", ids(1), prop, strUserId)))

            ' Delete the second folder to the recycle bin.
            Dim del As New clsDeleteFileFolders
            del.Delete(ids(1))
            Assert.Equal("Y", CStr(Scalar("select FOLDERDELETEFLAG from FOLDERSTRUCTURE where FOLDERID = @p0", ids(1))))
            Assert.Equal(1, CInt(Scalar("select count(*) from RECYCLEBIN where FILE_FOLDERID = @p0", ids(1))))
        Finally
            If cab IsNot Nothing Then RemoveCabinet(cab(0))
        End Try
    End Sub

    ' Deleting the folder its tab shows (toolbar Delete, Yes): the tab goes, and the tab left
    ' shows the parent's grid at once.
    <Fact>
    Public Sub DeletingTheShownFolderShowsTheParent()
        Start()
        Dim cab() As String = Nothing
        Try
            cab = NewCabinet(Unique("Shown folder cabinet"))
            Dim name As String = Unique("Shown")
            NewFolder(cab(1), name)
            Dim id As String = CStr(Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERNAME = @p0", name))
            objMain.trvExplorer.SetFocusedNode(TreeNode(id))
            objMain.FillTabPage()
            blnClickOnGrid = False
            Assert.True(Driving("frmYesNo", Sub(f) Handler(f, "btnYes_Click"), Sub() Handler(objMain, "tbtnDelete_ItemClick")))
            Assert.Equal("Y", CStr(Scalar("select FOLDERDELETEFLAG from FOLDERSTRUCTURE where FOLDERID = @p0", id)))
            Dim page As DevExpress.XtraTab.XtraTabPage = objMain.tcMain.SelectedTabPage
            Assert.Equal(cab(1), CStr(page.Tag))
            Assert.True(page.Visible)
            Assert.Contains(page.Controls.OfType(Of DevExpress.XtraGrid.GridControl)(), Function(g) g.Visible)
        Finally
            If cab IsNot Nothing Then RemoveCabinet(cab(0))
        End Try
    End Sub

    ' Source files for an import: two files and a folder holding a third one, under a new temp
    ' folder; returns the paths the picker would return.
    Friend Shared Function SourceFiles(dir As String) As ArrayList
        IO.Directory.CreateDirectory(IO.Path.Combine(dir, "Sub"))
        IO.File.WriteAllText(IO.Path.Combine(dir, "one.txt"), "first file")
        IO.File.WriteAllText(IO.Path.Combine(dir, "two.txt"), "second file, longer")
        IO.File.WriteAllText(IO.Path.Combine(dir, "Sub", "three.txt"), "third")
        Return New ArrayList From {IO.Path.Combine(dir, "one.txt"), IO.Path.Combine(dir, "two.txt"), IO.Path.Combine(dir, "Sub")}
    End Function

    ' The import of frmAddFileFolder: Add opens 003's picker (clsOpenDialog) on the folder, the
    ' given paths are chosen in it, before gets the form (profile properties), then Import.
    Friend Shared Sub ImportInto(folderId As String, paths As ArrayList, Optional before As Action(Of frmAddFileFolder) = Nothing)
        Dim f As New frmAddFileFolder(folderId, False)
        f.Show()
        Dim dir As String = IO.Path.GetDirectoryName(CStr(paths(0)))
        editXml("OpDefaultLoc", dir, False)
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", dir)
        Dim picked As Boolean
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each frm As Form In Application.OpenForms
                                   If frm.GetType().Name = "frmImport" AndAlso frm.Visible AndAlso Not picked Then
                                       picked = True
                                       t.Stop()
                                       For Each it As ListViewItem In DirectCast(frm.Controls.Find("lvdrfl", True)(0), ListView).Items
                                           it.Selected = paths.Contains(CStr(it.Tag))
                                       Next
                                       GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.Controls.Find("btnOk", True)(0), New Object() {EventArgs.Empty})
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Handler(f, "cmdAdd_Click")
        t.Dispose()
        Assert.True(picked)
        Assert.True(f.cmdImport.Enabled)
        If before IsNot Nothing Then before(f)
        Answering(Sub() f.cmdImport_Click(Nothing, EventArgs.Empty))
        f.Dispose()
    End Sub

    Friend Shared Function FileId(folderId As String, name As String) As String
        Return CStr(Scalar("select FILEID from CONTAINER where FOLDERID = @p0 and FILENAME = @p1", folderId, name))
    End Function

    ' The stored copy of a file: <Docs>\<folder path of ids>\<file id><ext>.
    Friend Shared Function StoredFile(fileId As String) As String
        Dim found As String() = IO.Directory.GetFiles(strDocsPath, fileId & ".*", IO.SearchOption.AllDirectories)
        Return If(found.Length = 1, found(0), Nothing)
    End Function

    ' Two files and a folder (with a file in it) imported into a new cabinet with profile
    ' properties: CONTAINER rows (NEWFILE), the sub-folder, the copies in the store, FILEPROFILE;
    ' a required property left empty is refused; a shortcut alone leaves Import disabled, and a
    ' folder holding one does not keep the next folder from being listed and counted.
    <Fact>
    Public Sub ImportFilesAndFolders()
        Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "import" & Guid.NewGuid().ToString("N"))
        Dim author As String = Unique("Import author"), subject As String = Unique("Import subject")
        Try
            cab = NewCabinet(Unique("Import cabinet"))
            ' The profile's properties: a required one left empty is refused first (nothing is
            ' imported), then filled in.
            ImportInto(TreePath(cab(1)), SourceFiles(dir), Sub(af)
                                                               af.gvProp.SetRowCellValue(1, "REQUIREDFIELD", 1)
                                                               Assert.Single(Answering(Sub() af.cmdImport_Click(Nothing, EventArgs.Empty)))
                                                               Assert.Equal(0, CInt(Scalar("select count(*) from CONTAINER where FOLDERID = @p0", cab(1))))
                                                               af.gvProp.SetRowCellValue(0, "DEFAULTVALUE", author)
                                                               af.gvProp.SetRowCellValue(1, "DEFAULTVALUE", subject)
                                                           End Sub)
            For Each n As String In {"one.txt", "two.txt"}
                Dim id As String = FileId(cab(1), n)
                Assert.NotNull(id)
                Assert.Equal(IO.File.ReadAllText(IO.Path.Combine(dir, n)), IO.File.ReadAllText(StoredFile(id)))
                Assert.Equal(New IO.FileInfo(IO.Path.Combine(dir, n)).Length, CLng(Scalar("select FILESIZE from CONTAINER where FILEID = @p0", id)))
            Next
            Dim subId As String = CStr(Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @p0 and FOLDERNAME = 'Sub'", cab(1)))
            Assert.NotNull(subId)
            Dim three As String = FileId(subId, "three.txt")
            Assert.Equal("third", IO.File.ReadAllText(StoredFile(three)))
            For Each id As String In {FileId(cab(1), "one.txt"), three}
                Assert.Equal(author, CStr(Scalar("select PROPERTYVALUE from FILEPROFILE where FILEID = @p0 and PROPERTYID = 'PR0001'", id)))
                Assert.Equal(subject, CStr(Scalar("select PROPERTYVALUE from FILEPROFILE where FILEID = @p0 and PROPERTYID = 'PR0002'", id)))
            Next

            ' A shortcut is never listed: nothing to import.
            IO.File.WriteAllText(IO.Path.Combine(dir, "x.lnk"), "")
            Dim f As New frmAddFileFolder(cab(1), False)
            f.Show()
            f.AddFileFolder(New ArrayList From {IO.Path.Combine(dir, "x.lnk")})
            Assert.False(f.cmdImport.Enabled)
            ' Two folders, the first holding a shortcut: the second (empty) is still listed and counted.
            IO.Directory.CreateDirectory(IO.Path.Combine(dir, "Lnk"))
            IO.Directory.CreateDirectory(IO.Path.Combine(dir, "Empty"))
            IO.File.WriteAllText(IO.Path.Combine(dir, "Lnk", "y.lnk"), "")
            f.AddFileFolder(New ArrayList From {IO.Path.Combine(dir, "Lnk"), IO.Path.Combine(dir, "Empty")})
            Assert.Equal("Files (0) and Folders (1)", f.lblCount.Text)
            Assert.Single(f.lstFileFolder.Items)
            f.Dispose()
        Finally
            If cab IsNot Nothing Then RemoveCabinet(cab(0))
            Exec("delete from PROPERTYVALUE where PROPERTYVALUE in (@p0, @p1)", author, subject)
            If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ' A property value cleared in the import's grid (null there): a required one is refused as a
    ' blank one is, with Cancel and Add still usable; an optional one is stored empty and the
    ' values after it are stored too.
    <Fact>
    Public Sub ImportWithAClearedPropertyValue()
        Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "cleared" & Guid.NewGuid().ToString("N"))
        Dim subject As String = Unique("Cleared subject")
        Try
            cab = NewCabinet(Unique("Cleared cabinet"))
            ImportInto(TreePath(cab(1)), SourceFiles(dir), Sub(af)
                                                               af.gvProp.SetRowCellValue(1, "REQUIREDFIELD", 1)
                                                               af.gvProp.SetRowCellValue(0, "DEFAULTVALUE", DBNull.Value)
                                                               af.gvProp.SetRowCellValue(1, "DEFAULTVALUE", DBNull.Value)
                                                               Assert.Single(Answering(Sub() af.cmdImport_Click(Nothing, EventArgs.Empty)))
                                                               Assert.Equal(0, CInt(Scalar("select count(*) from CONTAINER where FOLDERID = @p0", cab(1))))
                                                               Assert.True(af.cmdCancel.Enabled AndAlso af.LinkLabel1.Enabled)
                                                               af.gvProp.SetRowCellValue(1, "DEFAULTVALUE", subject)
                                                           End Sub)
            Assert.Equal(subject, CStr(Scalar("select PROPERTYVALUE from FILEPROFILE where FILEID = @p0 and PROPERTYID = 'PR0002'", FileId(cab(1), "one.txt"))))
        Finally
            If cab IsNot Nothing Then RemoveCabinet(cab(0))
            Exec("delete from PROPERTYVALUE where PROPERTYVALUE = @p0", subject)
            If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ' Runs action while a timer drives the first visible form of type formName with act (the
    ' user's answer to a modal dialog the code opens); message boxes met on the way are answered OK.
    Friend Shared Function Driving(formName As String, act As Action(Of Form), action As Action) As Boolean
        Dim done As Boolean
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.GetType().Name = formName AndAlso f.Visible AndAlso Not done Then
                                       done = True
                                       act(f)
                                   ElseIf f.Modal AndAlso f.GetType().Name <> formName Then
                                       f.DialogResult = DialogResult.OK
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Dispose()
        End Try
        Return done
    End Function

    ' Selects the grid rows of the given ids in the main window (the folder is open there).
    Friend Shared Sub SelectRows(ParamArray ids() As String)
        blnClickOnGrid = True
        objMain.gvActiveView.ClearSelection()
        Dim first As Boolean = True
        For h As Integer = 0 To objMain.gvActiveView.RowCount - 1
            If ids.Contains(Convert.ToString(objMain.gvActiveView.GetRowCellValue(h, "ID"))) Then
                If first Then objMain.gvActiveView.FocusedRowHandle = h
                first = False
                objMain.gvActiveView.SelectRow(h)
            End If
        Next
        Assert.Equal(ids.Length, objMain.gvActiveView.GetSelectedRows().Length)
    End Sub

    Private Shared Function CheckOutState(id As String) As String
        Return CStr(Scalar("select CHECKOUTFLG || coalesce(CHECKOUTBY, '') from CONTAINER where FILEID = @p0", id))
    End Function

    ' Two files checked out from the grid (clsFile.CheckOut, clsCheckInCheckout) to the
    ' check-out folder; one edited and checked in as a new version through frmCheckin_new, the
    ' other's check-out undone; checking out a file already out changes nothing.
    <Fact>
    Public Sub CheckOutCheckInAndUndo()
        Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "checkout" & Guid.NewGuid().ToString("N"))
        Dim outDir As String = dir & "out"
        Dim requestTitle As String = Unique("Please check in")
        Try
            cab = NewCabinet(Unique("Checkout cabinet"))
            ImportInto(TreePath(cab(1)), SourceFiles(dir))
            Dim one As String = FileId(cab(1), "one.txt"), two As String = FileId(cab(1), "two.txt")
            UseCheckoutFolder(outDir)
            OpenFolder(cab(1), one)
            SelectRows(one, two)
            Dim ok As Boolean
            Assert.Empty(Answering(Sub() ok = clsFile.CheckOut()))
            Assert.True(ok)
            Assert.Equal("1" & strUserId, CheckOutState(one))
            Assert.Equal("1" & strUserId, CheckOutState(two))
            Dim outOne As String = IO.Directory.GetFiles(outDir, "one.txt", IO.SearchOption.AllDirectories).Single()
            Assert.Equal("first file", IO.File.ReadAllText(outOne))
            Assert.Equal(1, CInt(Scalar("select count(*) from AUDITEVENT where FILEID = @p0 and EVENT = 4", one)))

            ' Out already: a second check-out tells so (one message) and neither copies again nor
            ' writes another event.
            IO.File.WriteAllText(outOne, "first file, edited")
            OpenFolder(cab(1), one)
            SelectRows(one)
            Assert.Single(Answering(Sub() ok = clsFile.CheckOut()))
            Assert.True(ok)
            Assert.Equal("first file, edited", IO.File.ReadAllText(outOne))
            Assert.Equal(1, CInt(Scalar("select count(*) from AUDITEVENT where FILEID = @p0 and EVENT = 4", one)))

            ' Check in as a new version with a note.
            editXml("NewVersion", "True", False)
            editXml("KeepCheckout", "False", False)
            editXml("DelCheckinFile", "False", False)
            OpenFolder(cab(1), one)
            SelectRows(one)
            Assert.True(Driving("frmCheckin_new", Sub(f)
                                                      Dim ci As frmCheckin_new = DirectCast(f, frmCheckin_new)
                                                      ci.chkNewVersion.Checked = True
                                                      ci.tbxVersion.Text = "edited once"
                                                      Handler(ci, "btnOk_Click")
                                                  End Sub, Sub() clsFile.CheckIn()))
            Assert.Equal("0", CheckOutState(one))
            Assert.Equal("first file, edited", IO.File.ReadAllText(StoredFile(one)))
            Assert.Equal(2, CInt(Scalar("select VERSIONS from CONTAINER where FILEID = @p0", one)))
            Assert.Equal("first file", IO.File.ReadAllText(StoredFile(CStr(Scalar("select FILEID from FILEVERSION where FILEID starting with @p0", one)))))

            ' Request check-in of the file still out (frmRequestCheckIn): an empty title is refused,
            ' then a task to the holder names the file.
            Dim rq As New frmRequestCheckIn("two.txt\" & two, CStr(Scalar("select CHECKEDOUTBY from CHECKED_OUT_BY(@p0)", two)))
            rq.Show()
            Assert.Equal(CStr(Scalar("select USERNAME from USERMASTER where USERID = @p0", strUserId)), rq.lblCheckedOutBy.Text)
            Assert.Single(Answering(Sub() Handler(rq, "cmdRequestCheckIn_Click")))
            rq.txtTaskTitle.Text = requestTitle
            Assert.Empty(Answering(Sub() Handler(rq, "cmdRequestCheckIn_Click")))
            rq.Dispose()
            Dim task As String = CStr(Scalar("select TASKID from TASK where TASKTITLE = @p0", requestTitle))
            Assert.NotNull(task)
            Assert.Equal(strUserId, CStr(Scalar("select MEMBERID from TASK where TASKID = @p0", task)))
            Assert.Equal(two, CStr(Scalar("select FILEID from TASKDOCUMENTS where TASKID = @p0", task)))

            ' The same file among a task's documents on the Tasks tab (clsTask fills the main window's
            ' list): a right click there offers Check In, not Check Out.
            objMain.documents = New ArrayList From {"\" & two}
            objMain.lbDocuments.Items.Clear()
            objMain.lbDocuments.Items.Add("two.txt", 0)
            objMain.tcMain.SelectedTabPage.Controls.Add(objMain.lbDocuments)
            objMain.lbDocuments.Location = New Drawing.Point(10, 25)
            objMain.lbDocuments.BringToFront()
            objMain.lbDocuments.Visible = True
            Application.DoEvents()
            GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(objMain.lbDocuments, New Object() {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
            objMain.popDocuments.HidePopup()
            objMain.lbDocuments.Visible = False
            Assert.Equal({DevExpress.XtraBars.BarItemVisibility.Always, DevExpress.XtraBars.BarItemVisibility.Never}, {objMain.miCheckIn.Visibility, objMain.miCheckOut.Visibility})

            ' Undo the other check-out: back in, the stored copy unchanged.
            OpenFolder(cab(1), two)
            SelectRows(two)
            Assert.True(clsFile.UndoCheckOut())
            Assert.Equal("0", CheckOutState(two))
            Assert.Equal("second file, longer", IO.File.ReadAllText(StoredFile(two)))

            ' The cabinet's folder checked out from the tree, the dialog skipped and "include
            ' subfolders" stored: the file in its folder Sub is checked out with the others.
            editXml("SubFolderFileCheckout", "True", False)
            objMain.trvExplorer.SetFocusedNode(TreeNode(cab(1)))
            blnClickOnGrid = False
            Answering(Sub() clsFile.CheckOut())
            Assert.Equal("1" & strUserId, CheckOutState(one))
            Dim subId As String = CStr(Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @p0 and FOLDERNAME = 'Sub'", cab(1)))
            Assert.Equal("1" & strUserId, CheckOutState(FileId(subId, "three.txt")))
            OpenFolder(cab(1), one)
        Finally
            If cab IsNot Nothing Then RemoveCabinet(cab(0))
            Exec("delete from TASKDOCUMENTS where TASKID in (select TASKID from TASK where TASKTITLE = @p0)", requestTitle)
            Exec("delete from TASK where TASKTITLE = @p0", requestTitle)
            For Each d As String In {dir, outDir}
                If IO.Directory.Exists(d) Then IO.Directory.Delete(d, True)
            Next
        End Try
    End Sub

    ' A task's document on the Tasks tab (the main window's list): its right-click menu
    ' checks the file out to the check-out folder (Check Out), then back in (Check In, no new
    ' version) with the edited copy in the store.
    <Fact>
    Public Sub TaskDocumentMenuChecksOutAndIn()
        Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "taskmenu" & Guid.NewGuid().ToString("N"))
        Dim outDir As String = dir & "out"
        Try
            cab = NewCabinet(Unique("Task menu cabinet"))
            ImportInto(TreePath(cab(1)), SourceFiles(dir))
            Dim one As String = FileId(cab(1), "one.txt")
            UseCheckoutFolder(outDir)
            ' The Tasks tab as its Personal tab leaves the task tree.
            objMain.trvTask.FocusedNode = objMain.trvTask.Nodes(0)
            objMain.documents = New ArrayList From {"\" & one}
            objMain.lbDocuments.Items.Clear()
            objMain.lbDocuments.Items.Add("one.txt", 0)
            objMain.tcMain.SelectedTabPage.Controls.Add(objMain.lbDocuments)
            objMain.lbDocuments.Visible = True
            Application.DoEvents()
            Dim rightClick = Sub() GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(objMain.lbDocuments, New Object() {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
            rightClick()
            objMain.popDocuments.HidePopup()
            Assert.Equal(DevExpress.XtraBars.BarItemVisibility.Always, objMain.miCheckOut.Visibility)
            Assert.Empty(Answering(Sub() objMain.miCheckOut.PerformClick()))
            Assert.Equal("1" & strUserId, CheckOutState(one))
            Dim outOne As String = IO.Directory.GetFiles(outDir, "one.txt", IO.SearchOption.AllDirectories).Single()
            IO.File.WriteAllText(outOne, "first file, from the task")

            rightClick()
            objMain.popDocuments.HidePopup()
            Assert.Equal(DevExpress.XtraBars.BarItemVisibility.Always, objMain.miCheckIn.Visibility)
            Assert.True(Driving("frmCheckin_new", Sub(f)
                                                      Dim ci As frmCheckin_new = DirectCast(f, frmCheckin_new)
                                                      ci.chkNewVersion.Checked = False
                                                      ci.chkCheckout.Checked = False
                                                      Handler(ci, "btnOk_Click")
                                                  End Sub, Sub() objMain.miCheckIn.PerformClick()))
            Assert.Equal("0", CheckOutState(one))
            Assert.Equal("first file, from the task", IO.File.ReadAllText(StoredFile(one)))
        Finally
            objMain.lbDocuments.Visible = False
            If cab IsNot Nothing Then RemoveCabinet(cab(0))
            For Each d As String In {dir, outDir}
                If IO.Directory.Exists(d) Then IO.Directory.Delete(d, True)
            Next
        End Try
    End Sub

    ' Delete on a checked-out file asks about deleting a checked-out file, on a free file
    ' about deleting it (to the recycle bin, not "permanently"); answered No, both stay.
    <Fact>
    Public Sub DeletePromptsFitTheFile()
        Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "deleteprompts" & Guid.NewGuid().ToString("N"))
        Dim outDir As String = dir & "out"
        Try
            cab = NewCabinet(Unique("Delete prompts cabinet"))
            ImportInto(TreePath(cab(1)), SourceFiles(dir))
            Dim one As String = FileId(cab(1), "one.txt"), two As String = FileId(cab(1), "two.txt")
            UseCheckoutFolder(outDir)
            OpenFolder(cab(1), one)
            SelectRows(one)
            Assert.Empty(Answering(Sub() clsFile.CheckOut()))
            Dim asked As New List(Of String)
            For Each id As String In {one, two}
                OpenFolder(cab(1), id)
                SelectRows(id)
                blnClickOnGrid = True
                Assert.True(Driving("frmYesNo", Sub(f)
                                                    asked.Add(DirectCast(f, frmYesNo).lblMessage.Text)
                                                    Handler(f, "btnNo_Click")
                                                End Sub, Sub() objMain.mnuDelete.PerformClick()))
                Assert.Equal("N", CStr(Scalar("select FILEDELETEFLAG from CONTAINER where FILEID = @p0", id)))
            Next
            Assert.Equal("'one.txt' is checked out. Are you sure you want to delete it?", asked(0))
            Assert.DoesNotContain("permanently", asked(1))
        Finally
            If cab IsNot Nothing Then RemoveCabinet(cab(0))
            For Each d As String In {dir, outDir}
                If IO.Directory.Exists(d) Then IO.Directory.Delete(d, True)
            Next
        End Try
    End Sub

    ' Check-outs go to outDir (made here), with the check-out form shown and the file not opened.
    Friend Shared Sub UseCheckoutFolder(outDir As String)
        IO.Directory.CreateDirectory(outDir)
        editXml("CheckoutPath", outDir & "\", False)
        editXml("ShowCheckoutForm", "True", False)
        editXml("checkoutfileopen", "False", False)
    End Sub

    ' A new version of file id as the user makes one: check out from the grid, edit the copy,
    ' check in with "new version" and a note (as CheckOutCheckInAndUndo does).
    Friend Shared Sub NewVersion(folderId As String, id As String, outDir As String, content As String, note As String)
        UseCheckoutFolder(outDir)
        OpenFolder(folderId, id)
        SelectRows(id)
        Answering(Sub() clsFile.CheckOut())
        Dim name As String = CStr(Scalar("select FILENAME from CONTAINER where FILEID = @p0", id))
        IO.File.WriteAllText(IO.Directory.GetFiles(outDir, name, IO.SearchOption.AllDirectories).Single(), content)
        OpenFolder(folderId, id)
        SelectRows(id)
        Assert.True(Driving("frmCheckin_new", Sub(f)
                                                  Dim ci As frmCheckin_new = DirectCast(f, frmCheckin_new)
                                                  ci.chkNewVersion.Checked = True
                                                  ci.chkCheckout.Checked = False
                                                  ci.tbxVersion.Text = note
                                                  Handler(ci, "btnOk_Click")
                                              End Sub, Sub() clsFile.CheckIn()))
    End Sub

    Private Shared Sub FocusVersion(v As frmVersionViewer, version As Integer)
        For h As Integer = 0 To v.gvVersion.RowCount - 1
            If CInt(v.gvVersion.GetRowCellValue(h, "VERSION")) = version Then
                v.gvVersion.ClearSelection()
                v.gvVersion.FocusedRowHandle = h
                v.gvVersion.SelectRow(h)
                Return
            End If
        Next
        Throw New Xunit.Sdk.XunitException("no version " & version)
    End Sub

    ' A file with two earlier versions (check-ins) in frmVersionViewer: the history, a note
    ' edited, version 1 copied and made current (with new notes), version 2 deleted; making a
    ' version current while the file is out is refused. Purge (frmPurgeFiles) then removes the
    ' files made before a date, with their versions and stored copies.
    <Fact>
    Public Sub VersionsAndPurge()
        Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "versions" & Guid.NewGuid().ToString("N"))
        Dim purged As New List(Of String)
        Try
            cab = NewCabinet(Unique("Versions cabinet"))
            ImportInto(TreePath(cab(1)), SourceFiles(dir))
            Dim one As String = FileId(cab(1), "one.txt"), two As String = FileId(cab(1), "two.txt")
            NewVersion(cab(1), one, dir & "out", "version two", "second")
            NewVersion(cab(1), one, dir & "out", "version three", "third")
            Assert.Equal(3, CInt(Scalar("select VERSIONS from CONTAINER where FILEID = @p0", one)))
            ' Copied with Copy and pasted into a new folder, the file takes its versions, each stored under its own name.
            Assert.Empty(NewFolder(cab(1), "Copies"))
            Dim copies As String = CStr(Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @p0 and FOLDERNAME = 'Copies'", cab(1)))
            OpenFolder(cab(1), one)
            SelectRows(one)
            Handler(objMain, "popCopyGrid_ItemClick")
            objMain.trvExplorer.SetFocusedNode(TreeNode(copies))
            objMain.FillTabPage()
            blnClickOnGrid = False
            Answering(Sub() clsFile.FilePaste())
            Dim copied As String = FileId(copies, "one.txt")
            Dim versions As Integer = CInt(Scalar("select count(*) from FILEVERSION where FILEID starting with @p0", one))
            Assert.Equal(versions, CInt(Scalar("select count(*) from FILEVERSION where FILEID starting with @p0 and FILEPATH like @p1", copied, "%\" & copied & ".txt")))
            Assert.Equal(versions + 1, IO.Directory.GetFiles(strDocsPath, copied & "*.txt", IO.SearchOption.AllDirectories).Length)
            ' After that Copy, the copy dragged (Move) from the grid onto the tree's new folder "Moved" is moved: its versions go with it.
            Assert.Empty(NewFolder(cab(1), "Moved"))
            Dim moved As String = CStr(Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @p0 and FOLDERNAME = 'Moved'", cab(1)))
            OpenFolder(copies, copied)
            SelectRows(copied)
            Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = objMain.trvExplorer.FindNode(Function(n) CStr(n.Tag) = moved)
            objMain.trvExplorer.MakeNodeVisible(node)
            Dim b As Rectangle = objMain.trvExplorer.ViewInfo.RowsInfo(node).DataBounds
            Dim at As Point = objMain.trvExplorer.PointToScreen(New Point(b.X + 2, b.Y + b.Height \ 2))
            Answering(Sub() Handler(objMain, "trvExplorer_DragDrop", New DragEventArgs(New DataObject("rows"), 0, at.X, at.Y, DragDropEffects.All, DragDropEffects.Move)))
            Assert.Equal(versions, CInt(Scalar("select count(*) from FILEVERSION where FILEID starting with @p0", FileId(moved, "one.txt"))))
            Assert.Equal(0, CInt(Scalar("select count(*) from FILEVERSION where FILEID starting with @p0", copied)))

            Dim v As New frmVersionViewer(one)
            v.Show()
            Application.DoEvents()
            Assert.Equal(3, v.gvVersion.RowCount)
            ' Notes of version 1 edited in the grid.
            FocusVersion(v, 1)
            v.gvVersion.SetRowCellValue(v.gvVersion.FocusedRowHandle, "VERSIONNOTE", "the first one")
            Assert.Equal("the first one", CStr(Scalar("select VERSIONNOTE from FILEVERSION where FILEID starting with @p0 and VERSION = 1", one)))
            ' Copy puts the version on the clipboard list.
            Handler(v, "PopCopy_ItemClick")
            Assert.EndsWith(CStr(v.gvVersion.GetRowCellValue(v.gvVersion.FocusedRowHandle, "FILEID")), CStr(arrCutCopyList(0)))
            ' Pasted from the tree into the cabinet's folder "Sub" (the clipboard holds an empty data object): a new file there.
            Dim subId As String = CStr(Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @p0 and FOLDERNAME = 'Sub'", cab(1)))
            Dim files As Integer = CInt(Scalar("select count(*) from CONTAINER where FOLDERID = @p0 and FILEDELETEFLAG = 'N'", subId))
            OpenFolder(subId, FileId(subId, "three.txt"))
            blnClickOnGrid = False
            Answering(Sub() clsFile.FilePaste())
            Assert.Equal(files + 1, CInt(Scalar("select count(*) from CONTAINER where FOLDERID = @p0 and FILEDELETEFLAG = 'N'", subId)))
            ' Made current: the store holds version 1's text again, the replaced text is kept as a
            ' version.
            Assert.True(Driving("frmSaveSearch", Sub(f)
                                                     DirectCast(f, frmSaveSearch).tbxSavesearch.Text = "back to one"
                                                     f.DialogResult = DialogResult.OK
                                                 End Sub, Sub() Handler(v, "cmdCurrent_Click")))
            Assert.Equal("first file", IO.File.ReadAllText(StoredFile(one)))
            Assert.Equal("back to one", CStr(Scalar("select VERSIONNOTE from CONTAINER where FILEID = @p0", one)))
            Assert.Equal(1, CInt(Scalar("select count(*) from FILEVERSION where FILEID starting with @p0 and VERSIONNOTE = 'third'", one)))
            ' Version 2 deleted: its row and stored copy go.
            Dim rows As Integer = v.gvVersion.RowCount
            FocusVersion(v, 2)
            Dim ver2 As String = CStr(v.gvVersion.GetRowCellValue(v.gvVersion.FocusedRowHandle, "FILEID"))
            Assert.NotNull(StoredFile(ver2))
            Assert.Single(Answering(Sub() Handler(v, "cmdDelete_Click"), DialogResult.Yes))
            Assert.Equal(0, CInt(Scalar("select count(*) from FILEVERSION where FILEID = @p0", ver2)))
            Assert.Null(StoredFile(ver2))
            Assert.Equal(rows - 1, v.gvVersion.RowCount)
            ' Out: making a version current is refused with a message, the store unchanged.
            Exec("update CONTAINER set CHECKOUTFLG = '1', CHECKOUTBY = @p1 where FILEID = @p0", one, strUserId)
            FocusVersion(v, 1)
            Assert.Single(Answering(Sub() Handler(v, "cmdCurrent_Click")))
            Assert.Equal("first file", IO.File.ReadAllText(StoredFile(one)))
            Exec("update CONTAINER set CHECKOUTFLG = '0', CHECKOUTBY = null where FILEID = @p0", one)
            v.Dispose()

            ' Purge: the files of the cabinet's root folder dated 1990 (every other file is newer),
            ' purged before 1991.
            Exec("update CONTAINER set FILECREATEDDATE = '1990-06-01' where FOLDERID = @p0", cab(1))
            Dim oldVersions As String() = IO.Directory.GetFiles(strDocsPath, one & "*", IO.SearchOption.AllDirectories)
            Assert.True(oldVersions.Length > 1)
            ' three.txt (in Sub) keeps today's date.
            Dim three As String = FileId(CStr(Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @p0 and FOLDERNAME = 'Sub'", cab(1))), "three.txt")
            purged.AddRange({one, two})
            Dim pf As New frmPurgeFiles
            pf.Show()
            pf.dtEditFile.DateTime = New Date(1991, 1, 1)
            Answering(Sub() Handler(pf, "btnPurge_Click"), DialogResult.Yes)
            pf.Dispose()
            Assert.Equal(0, CInt(Scalar("select count(*) from CONTAINER where FOLDERID = @p0", cab(1))))
            Assert.Equal(0, CInt(Scalar("select count(*) from FILEVERSION where FILEID starting with @p0", one)))
            Assert.Equal(1, CInt(Scalar("select count(*) from CONTAINER where FILEID = @p0", three)))
            Assert.Equal("third", IO.File.ReadAllText(StoredFile(three)))
            For Each f As String In oldVersions
                Assert.False(IO.File.Exists(f), f)
            Next
            Assert.Null(StoredFile(two))
        Finally
            If cab IsNot Nothing Then RemoveCabinet(cab(0))
            For Each id As String In purged
                Exec("delete from INDEX_DELETE where IDPATH = @p0", id)
            Next
            For Each d As String In {dir, dir & "out"}
                If IO.Directory.Exists(d) Then IO.Directory.Delete(d, True)
            Next
        End Try
    End Sub

    ' A file with an earlier version, cut and pasted into another folder: the version moved with
    ' it keeps the date it was made.
    <Fact>
    Public Sub MovedVersionKeepsItsDate()
        Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "moveversion" & Guid.NewGuid().ToString("N"))
        Dim one As String = Nothing
        Try
            cab = NewCabinet(Unique("Move cabinet"))
            ImportInto(TreePath(cab(1)), SourceFiles(dir))
            one = FileId(cab(1), "one.txt")
            NewVersion(cab(1), one, dir & "out", "version two", "second")
            Exec("update FILEVERSION set FILECREATEDATE = '1990-06-01' where FILEID starting with @p0", one)
            Assert.Empty(NewFolder(cab(1), "Moved"))
            Dim moved As String = CStr(Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @p0 and FOLDERNAME = 'Moved'", cab(1)))
            OpenFolder(cab(1), one)
            SelectRows(one)
            Handler(objMain, "popCutGrid_ItemClick")
            objMain.trvExplorer.SetFocusedNode(TreeNode(moved))
            objMain.FillTabPage()
            blnClickOnGrid = False
            Answering(Sub() clsFile.FilePaste())
            Assert.Equal(New Date(1990, 6, 1), CDate(Scalar("select FILECREATEDATE from FILEVERSION where FILEID starting with @p0", FileId(moved, "one.txt"))))
        Finally
            If cab IsNot Nothing Then RemoveCabinet(cab(0))
            If one IsNot Nothing Then Exec("delete from INDEX_DELETE where IDPATH containing @p0", one)
            For Each d As String In {dir, dir & "out"}
                If IO.Directory.Exists(d) Then IO.Directory.Delete(d, True)
            Next
        End Try
    End Sub

    Private Shared Sub SelectBinRows(b As frmRecyclebin, ParamArray ids() As String)
        b.gvRecyclebin.ClearSelection()
        For h As Integer = 0 To b.gvRecyclebin.RowCount - 1
            If ids.Contains(CStr(b.gvRecyclebin.GetRowCellValue(h, "FILE_FOLDERID"))) Then b.gvRecyclebin.SelectRow(h)
        Next
        Assert.Equal(ids.Length, b.gvRecyclebin.SelectedRowsCount)
    End Sub

    ' Two files and a folder (with a file) deleted to the recycle bin by a user of their own
    ' (the bin of a user who is not an administrator lists only what they deleted); in
    ' frmRecyclebin one file is restored, one deleted for good (row, store copy), then the bin is
    ' emptied; Delete with nothing selected does nothing.
    <Fact>
    Public Sub RecycleBinRestoreDeleteEmpty()
        Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "recycle" & Guid.NewGuid().ToString("N"))
        Dim admin As String = strUserId
        Dim binUser As String = "T" & New Random().Next(10000, 99999).ToString()
        Try
            cab = NewCabinet(Unique("Recycle cabinet"))
            ImportInto(TreePath(cab(1)), SourceFiles(dir))
            Dim one As String = FileId(cab(1), "one.txt"), two As String = FileId(cab(1), "two.txt")
            Dim subId As String = CStr(Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @p0 and FOLDERNAME = 'Sub'", cab(1)))
            Dim three As String = FileId(subId, "three.txt")
            Dim twoStored As String = StoredFile(two), threeStored As String = StoredFile(three)
            OpenFolder(cab(1), one)
            strUserId = binUser
            blnIsAdmin = False
            Dim del As New clsDeleteFileFolders
            For Each id As String In {one, two, subId}
                del.Delete(id)
            Next
            Assert.Equal("Y", CStr(Scalar("select FILEDELETEFLAG from CONTAINER where FILEID = @p0", three)))

            Dim b As New frmRecyclebin
            b.Show()
            Application.DoEvents()
            Assert.Equal(3, b.gvRecyclebin.RowCount)
            ' Nothing selected: Delete asks nothing and removes nothing.
            b.gvRecyclebin.ClearSelection()
            Assert.Empty(Answering(Sub() Handler(b, "cmdDelete_Click"), DialogResult.Yes))
            Assert.Equal(3, b.gvRecyclebin.RowCount)

            SelectBinRows(b, one)
            Assert.Single(Answering(Sub() Handler(b, "cmdRestore_Click"), DialogResult.Yes))
            Assert.Equal("N", CStr(Scalar("select FILEDELETEFLAG from CONTAINER where FILEID = @p0", one)))
            Assert.Equal(0, CInt(Scalar("select count(*) from RECYCLEBIN where FILE_FOLDERID = @p0", one)))
            Assert.Equal(2, b.gvRecyclebin.RowCount)

            SelectBinRows(b, two)
            Assert.Single(Answering(Sub() Handler(b, "cmdDelete_Click"), DialogResult.Yes))
            Assert.Equal(0, CInt(Scalar("select count(*) from CONTAINER where FILEID = @p0", two)))
            Assert.False(IO.File.Exists(twoStored))
            Assert.Equal(1, b.gvRecyclebin.RowCount)

            Assert.Single(Answering(Sub() Handler(b, "cmdEmptyReBin_Click"), DialogResult.Yes))
            Assert.Equal(0, b.gvRecyclebin.RowCount)
            Assert.Equal(0, CInt(Scalar("select count(*) from FOLDERSTRUCTURE where FOLDERID = @p0", subId)))
            Assert.Equal(0, CInt(Scalar("select count(*) from CONTAINER where FILEID = @p0", three)))
            Assert.False(IO.File.Exists(threeStored))
            Assert.Equal("first file", IO.File.ReadAllText(StoredFile(one)))
            b.Dispose()
        Finally
            strUserId = admin
            blnIsAdmin = True
            If cab IsNot Nothing Then RemoveCabinet(cab(0))
            Exec("delete from PERMANENTDELTRAIL where USERID = @p0", binUser)
            Exec("delete from AUDITEVENT where USERID = @p0", binUser)
            If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ' A file in a sub-folder deleted for good loses the store copies of its versions too.
    <Fact>
    Public Sub PermanentDeleteRemovesVersionCopies()
        Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "deleteversions" & Guid.NewGuid().ToString("N"))
        Try
            cab = NewCabinet(Unique("Delete versions cabinet"))
            ImportInto(TreePath(cab(1)), SourceFiles(dir))
            Dim subId As String = CStr(Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @p0 and FOLDERNAME = 'Sub'", cab(1)))
            Dim three As String = FileId(subId, "three.txt")
            NewVersion(subId, three, dir & "out", "three again", "second")
            Assert.Equal(2, IO.Directory.GetFiles(strDocsPath, three & "*", IO.SearchOption.AllDirectories).Length)
            Dim del As New clsDeleteFileFolders
            del.Delete(three)
            Assert.True(del.PermanentDelete(three))
            Assert.Empty(IO.Directory.GetFiles(strDocsPath, three & "*", IO.SearchOption.AllDirectories))
        Finally
            If cab IsNot Nothing Then RemoveCabinet(cab(0))
            For Each d As String In {dir, dir & "out"}
                If IO.Directory.Exists(d) Then IO.Directory.Delete(d, True)
            Next
        End Try
    End Sub

    Private Shared Function Events(id As String, Optional type As Integer = -1) As Integer
        Return CInt(Scalar("select count(*) from AUDITEVENT where FILEID = @p0 and (EVENT = @p1 or @p1 = -1)", id, type))
    End Function

    ' Events written by AddEvent (ADDAUDITEVENT) as the file's audit flags allow; the file's
    ' events in frmAuditevents (mode 0), the query with a date range and an event filter (mode 1),
    ' a reversed range refused, the print preview; frmPurgeAudit removes events older than a date.
    <Fact>
    Public Sub AuditEventsQueryPrintPurge()
        Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "audit" & Guid.NewGuid().ToString("N"))
        Try
            cab = NewCabinet(Unique("Audit cabinet"))
            ImportInto(TreePath(cab(1)), SourceFiles(dir))
            Dim one As String = FileId(cab(1), "one.txt"), two As String = FileId(cab(1), "two.txt")
            ' Import wrote "Created"; a view adds "Viewed".
            Assert.Equal(1, Events(one, AuditEvent.Add))
            AddEvent(one, AuditEvent.Viewed)
            AddEvent(one, AuditEvent.Viewed)
            Assert.Equal(2, Events(one, AuditEvent.Viewed))
            ' A file whose Viewed flag is off, and a folder id: nothing written.
            Exec("update AUDITTRAIL set AVIEWED = 0 where FILEID = @p0", two)
            AddEvent(two, AuditEvent.Viewed)
            Assert.Equal(0, Events(two, AuditEvent.Viewed))
            AddEvent(cab(1), AuditEvent.Viewed)
            Assert.Equal(0, Events(cab(1)))

            ' The file's own events (popAudittrailGrid).
            Dim f As New frmAuditevents(0, one)
            f.Show()
            Application.DoEvents()
            Assert.Equal(3, f.gvEvents.RowCount)
            f.Dispose()

            ' The audit query: today, event "Viewed", both files' rows of that event only.
            f = New frmAuditevents(1, "")
            f.Show()
            ' Print with nothing queried yet: told so.
            Assert.Single(Answering(Sub() Handler(f, "cmdPrint_Click")))
            f.chkFrom.Checked = True
            f.dtpTrailFrom.DateTime = Today.AddDays(1)
            f.dtpTrailto.DateTime = Today
            Assert.Single(Answering(Sub() Handler(f, "cmdView_Click")))
            f.cmbEvents.SelectedIndex = 13
            Handler(f, "cmdView_Click")
            Dim viewed As Integer = 0
            For h As Integer = 0 To f.gvEvents.RowCount - 1
                Assert.Equal("Viewed", CStr(f.gvEvents.GetRowCellValue(h, "EVENT")).Trim())
                If CStr(f.gvEvents.GetRowCellValue(h, "FILENAME")) = "one.txt" Then viewed += 1
            Next
            Assert.True(viewed >= 2)
            ' "Version Changed" (index 12; the list has no Routed) finds the version event.
            AddEvent(one, AuditEvent.VersionChanged)
            f.cmbEvents.SelectedIndex = 12
            Handler(f, "cmdView_Click")
            Dim changed As Integer = 0
            For h As Integer = 0 To f.gvEvents.RowCount - 1
                Assert.Equal("Version Changed", CStr(f.gvEvents.GetRowCellValue(h, "EVENT")).Trim())
                If CStr(f.gvEvents.GetRowCellValue(h, "FILENAME")) = "one.txt" Then changed += 1
            Next
            Assert.True(changed >= 1)
            ' Print: the preview of the event log opens.
            Handler(f, "cmdPrint_Click")
            Dim preview As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso x.Text.EndsWith(" - Event Log"))
            Assert.NotNull(preview)
            preview.Close()
            f.Dispose()

            ' Purge: this file's events dated 1990, purged before 1991; today's event stays.
            Exec("update AUDITEVENT set EVENTTIME = '1990-06-01' where FILEID = @p0 and EVENT = 15", one)
            AddEvent(one, AuditEvent.Viewed)
            Dim p As New frmPurgeAudit
            p.Show()
            p.dtpPurgeDate.DateTime = New Date(1991, 1, 1)
            Assert.Equal(2, Answering(Sub() Handler(p, "cmdPurge_Click"), DialogResult.Yes).Count)
            p.Dispose()
            Assert.Equal(1, Events(one, AuditEvent.Viewed))
            Assert.Equal(1, Events(one, AuditEvent.Add))
        Finally
            If cab IsNot Nothing Then RemoveCabinet(cab(0))
            If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ' clsFile.Rename of a file (grid row) to the name of another file in its folder is refused and
    ' leaves the name as it was.
    <Fact>
    Public Sub RenameToAnotherFilesNameIsRefused()
        Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "rn" & Guid.NewGuid().ToString("N"))
        Try
            cab = NewCabinet(Unique("Rename cabinet"))
            ImportInto(TreePath(cab(1)), SourceFiles(dir))
            Dim one As String = FileId(cab(1), "one.txt")
            Dim row As DataRow = OpenFolder(cab(1), one)
            row("Name") = "two.txt"
            blnClickOnGrid = True
            Assert.False(New clsFile().Rename())
            Assert.Equal("one.txt", CStr(Scalar("select FILENAME from CONTAINER where FILEID = @p0", one)))
        Finally
            If cab IsNot Nothing Then RemoveCabinet(cab(0))
            If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ' A profile property the file has no value for (its FILEPROFILE row missing, e.g. a property
    ' added to the profile after the import) shows blank in the profile pane, not the value of the
    ' property before it (ShowProfile).
    <Fact>
    Public Sub ProfilePaneShowsNoStaleValue()
        Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "pp" & Guid.NewGuid().ToString("N"))
        Try
            cab = NewCabinet(Unique("Profile pane cabinet"))
            ImportInto(TreePath(cab(1)), SourceFiles(dir))
            Dim one As String = FileId(cab(1), "one.txt")
            Exec("update FILEPROFILE set PROPERTYVALUE = 'Ann Author' where FILEID = @p0 and PROPERTYID = 'PR0001'", one)
            Exec("delete from FILEPROFILE where FILEID = @p0 and PROPERTYID <> 'PR0001'", one)
            OpenFolder(cab(1), one)
            SelectRows(one)
            ShowProfile(one, "")
            Dim t As DataTable = DirectCast(objMain.gdProperty.DataSource, DataTable)
            Assert.True(t.Rows.Count >= 4)
            Assert.Equal(1, t.Rows.Cast(Of DataRow).Count(Function(r) Convert.ToString(r(0)) = "Ann Author"))
        Finally
            If cab IsNot Nothing Then RemoveCabinet(cab(0))
            If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        End Try
    End Sub

End Class
