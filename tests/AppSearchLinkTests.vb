Imports Xunit
Imports DranoLia
Imports DranoLia.MainModule
Imports DevExpress.XtraTreeList.Nodes

' 002 App: flags, search, burn / archive, send to folder, e-mail, links and notes through the
' client's own forms and classes, on DVPro.FDB and the store.
' Each test makes its own cabinet (unique name) and removes its rows and files at the end.
<Collection("DVPro client")>
Public Class AppSearchLinkTests

    Private Shared Function Unique(prefix As String) As String
        Return prefix & " " & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ' A file in folderId (NEWFILE, as the import writes it) with its content in the store.
    Private Shared Function NewFile(folderId As String, name As String, content As String) As String
        Dim id As String = GetMaxNo("", "", "FL", 10)
        Dim names As New ArrayList From {"FID", "FLID", "FNAME", "FDESC", "FSIZE", "UID", "VERNOTE", "THUMBNAIL", "NOTES", "LINKTO", "PAGECOUNT", "OCRFLAG"}
        Dim values As New ArrayList From {id, folderId, name, "", content.Length, strUserId, "", Nothing, "", Nothing, 0, 0}
        objDB.storeProcedureNonQuery("NEWFILE", names, values)
        Assert.Equal(folderId, CStr(AppDocumentsTests.Scalar("select FOLDERID from CONTAINER where FILEID = @p0", id)))
        Dim p As String = IO.Path.Combine(strDocsPath, GetPath(id).Split(">"c)(0).Replace("\", "/") & IO.Path.GetExtension(name))
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(p))
        IO.File.WriteAllText(p, content)
        Return id
    End Function

    ' A cabinet with one folder made through frmNewCabinetFolder: returns drawer id and folder id.
    Private Shared Function MakeFolder(prefix As String) As String()
        Dim cab() As String = AppDocumentsTests.NewCabinet(Unique(prefix & " cabinet"))
        Dim name As String = Unique(prefix & " folder")
        AppDocumentsTests.NewFolder(cab(1), name)
        Return New String() {cab(0), CStr(AppDocumentsTests.Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERNAME = @p0", name))}
    End Function

    ' Opens the folder in the tree (under its cabinet): its grid lists the folder's files.
    Private Shared Sub OpenFolder(drawerId As String, folderId As String)
        objMain.tbtnExplorer.Enabled = True
        objMain.tbtnExplorer.PerformClick()
        objMain.tcMain.SelectedTabPageIndex = 0
        For Each dv As TreeListNode In objMain.trvExplorer.Nodes
            If CStr(dv.Tag) = "DV" Then
                If Not dv.Nodes.Cast(Of TreeListNode).Any(Function(x) CStr(x.Tag) = drawerId) Then objMain.RefreshTree(dv)
                For Each n As TreeListNode In dv.Nodes
                    If CStr(n.Tag) = drawerId Then
                        objMain.RefreshTree(n)
                        n.Expanded = True
                        For Each c As TreeListNode In n.Nodes
                            If CStr(c.Tag) = folderId Then objMain.trvExplorer.SetFocusedNode(c)
                        Next
                    End If
                Next
            End If
        Next
        Assert.Equal(folderId, CStr(objMain.trvExplorer.FocusedNode.Tag))
        ' Refresh (View menu) as the user does after choosing the folder; a search leaves it disabled.
        objMain.mnuRefresh.Enabled = True
        objMain.mnuRefresh.PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Sub SelectRows(ParamArray ids() As String)
        Dim gv = objMain.gvActiveView
        gv.ClearSelection()
        For r As Integer = 0 To gv.RowCount - 1
            If ids.Contains(Convert.ToString(gv.GetRowCellValue(r, "ID")).Trim()) Then gv.SelectRow(r)
        Next
        Assert.Equal(ids.Length, gv.GetSelectedRows.Length)
    End Sub

    ' A flag made in frmFlag (an empty name refused), assigned from the flag menu to two files,
    ' then cleared from one.
    <Fact>
    Public Sub FlagsAssignClearCustomise()
        AppDocumentsTests.Start()
        Dim cab() As String = Nothing
        Dim flagName As String = Unique("Custom flag")
        Try
            cab = MakeFolder("Flags")
            Dim f1 As String = NewFile(cab(1), "one.txt", "one")
            Dim f2 As String = NewFile(cab(1), "two.txt", "two")
            OpenFolder(cab(0), cab(1))
            Dim frm As New ZenvaVan.frmFlag
            frm.Show()
            AppDocumentsTests.Handler(frm, "cmdAddNew_Click")
            Dim seen As List(Of String) = AppDocumentsTests.Answering(Sub() AppDocumentsTests.Handler(frm, "cmdSave_Click"))
            Assert.Single(seen)
            frm.txtFlgName.Text = flagName
            frm.cmbIcon.SelectedIndex = frm.cmbIcon.Properties.Items.Count - 1
            Assert.Empty(AppDocumentsTests.Answering(Sub() AppDocumentsTests.Handler(frm, "cmdSave_Click")))
            ' The same name again: refused (A194), still one flag of that name.
            AppDocumentsTests.Handler(frm, "cmdAddNew_Click")
            frm.txtFlgName.Text = flagName
            frm.cmbIcon.SelectedIndex = 0
            Assert.Single(AppDocumentsTests.Answering(Sub() AppDocumentsTests.Handler(frm, "cmdSave_Click")))
            ' The same name with a leading space (stored trimmed): refused too.
            AppDocumentsTests.Handler(frm, "cmdAddNew_Click")
            frm.txtFlgName.Text = " " & flagName
            frm.cmbIcon.SelectedIndex = 0
            Assert.Single(AppDocumentsTests.Answering(Sub() AppDocumentsTests.Handler(frm, "cmdSave_Click")))
            frm.Dispose()
            Assert.Equal(1, CInt(AppDocumentsTests.Scalar("select count(*) from FLAGMASTER where FLGNAME = @p0", flagName)))
            Dim flagId As String = CStr(AppDocumentsTests.Scalar("select FLAGID from FLAGMASTER where FLGNAME = @p0", flagName))
            Assert.NotNull(flagId)

            SelectRows(f1, f2)
            AppDocumentsTests.Handler(objMain, "popFlag_Popup")
            Dim item As DevExpress.XtraBars.BarItem = Nothing
            For Each l As DevExpress.XtraBars.BarItemLink In objMain.popFlag.ItemLinks
                If l.Item.Caption = flagName Then item = l.Item
            Next
            Assert.NotNull(item)
            item.PerformClick()
            Assert.Equal(flagId, CStr(AppDocumentsTests.Scalar("select FLAGID from FLAGASSIGN where FILEID = @p0", f1)))
            Assert.Equal(flagId, CStr(AppDocumentsTests.Scalar("select FLAGID from FLAGASSIGN where FILEID = @p0", f2)))
            SelectRows(f2)
            objMain.popupClearFlag.PerformClick()
            Assert.Equal(0, CInt(AppDocumentsTests.Scalar("select count(*) from FLAGASSIGN where FILEID = @p0", f2)))
            Assert.Equal(1, CInt(AppDocumentsTests.Scalar("select count(*) from FLAGASSIGN where FILEID = @p0", f1)))
            ' A flag item whose flag is gone from FLAGMASTER since the menu was built: f1 keeps its flag.
            item.Caption = flagName & " gone"
            SelectRows(f1)
            item.PerformClick()
            Assert.Equal(flagId, CStr(AppDocumentsTests.Scalar("select FLAGID from FLAGASSIGN where FILEID = @p0", f1)))
        Finally
            AppDocumentsTests.Exec("delete from FLAGASSIGN where FLAGID in (select FLAGID from FLAGMASTER where FLGNAME = @p0)", flagName)
            AppDocumentsTests.Exec("delete from FLAGMASTER where FLGNAME = @p0", flagName)
            AppDocumentsTests.RemoveCabinet(If(cab Is Nothing, Nothing, cab(0)))
        End Try
    End Sub

    ' The search dialog a search command opened (frmSearch is shown modeless).
    Private Shared Function OpenSearchForm() As frmSearch
        For Each f As Form In Application.OpenForms
            If TypeOf f Is frmSearch AndAlso f.Visible Then Return DirectCast(f, frmSearch)
        Next
        Return Nothing
    End Function

    ' The saved-search tree's node of a saved search (SSNO in its Tag).
    Private Shared Function SavedSearchNode(ssno As Object) As TreeListNode
        For Each root As TreeListNode In objMain.trvSearch.Nodes
            For Each n As TreeListNode In root.Nodes
                If Convert.ToString(n.Tag) = CStr(ssno) Then Return n
            Next
        Next
        Dim d As String = ""
        For Each root As TreeListNode In objMain.trvSearch.Nodes
            d &= "[" & Convert.ToString(root(0)) & ":"
            For Each n As TreeListNode In root.Nodes
                d &= Convert.ToString(n(0)) & "=" & Convert.ToString(n.Tag) & ","
            Next
            d &= "]"
        Next
        Assert.Fail("saved search " & CStr(ssno) & " not in the tree" & d & (objMain.trvSearch.FocusedNode Is Nothing))
        Return Nothing
    End Function

    Private Shared Function GridIds() As List(Of String)
        Dim ids As New List(Of String)
        For r As Integer = 0 To objMain.gvActiveView.RowCount - 1
            ids.Add(Convert.ToString(objMain.gvActiveView.GetRowCellValue(r, "ID")).Trim())
        Next
        Return ids
    End Function

    ' A file-name search in one folder (popSearchTree -> frmSearch) finds the two files named
    ' for it and not the third; reserved characters are refused (A140); the search is saved
    ' (frmSaveSearch: SAVESEARCH row; an empty name A109, a taken name A113), run again from the
    ' saved-search tree, and deleted (popupSaveSearchDelete).
    <Fact>
    Public Sub SearchSaveRefineDelete()
        AppDocumentsTests.Start()
        Dim cab() As String = Nothing
        Dim token As String = "zq" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim ssName As String = Unique("Saved search")
        Try
            cab = MakeFolder("Search")
            Dim f1 As String = NewFile(cab(1), token & " letter.txt", "one")
            Dim f2 As String = NewFile(cab(1), "invoice " & token & ".txt", "two")
            Dim f3 As String = NewFile(cab(1), "other.txt", "three")
            OpenFolder(cab(0), cab(1))
            objMain.popSearchTree.PerformClick()
            Dim frm As frmSearch = OpenSearchForm()
            Assert.NotNull(frm)
            ' Reserved characters: refused with a message, nothing searched.
            frm.cbkFileName.Checked = True
            ' DevExpress shows "Any word" selected (item values Nothing); the stand-in starts at -1.
            frm.rdoOption.SelectedIndex = 0
            frm.txtSearchText.Text = token & " (x"
            Dim seen As List(Of String) = AppDocumentsTests.Answering(Sub() frm.cmdSearch_Click(Nothing, EventArgs.Empty))
            Assert.Single(seen)
            frm.txtSearchText.Text = token
            Assert.Empty(AppDocumentsTests.Answering(Sub() frm.cmdSearch_Click(Nothing, EventArgs.Empty)))
            Dim found As List(Of String) = GridIds()
            Assert.Contains(f1, found)
            Assert.Contains(f2, found)
            Assert.DoesNotContain(f3, found)
            ' Refused text leaves these results in their tab.
            frm.txtSearchText.Text = token & " (x"
            Assert.Single(AppDocumentsTests.Answering(Sub() frm.cmdSearch_Click(Nothing, EventArgs.Empty)))
            Assert.NotEmpty(objMain.tcMain.SelectedTabPage.Controls)

            ' Save: an empty name is refused, then the name is saved once, then refused again.
            Dim save As New frmSaveSearch
            save.Show()
            Assert.Single(AppDocumentsTests.Answering(Sub() AppDocumentsTests.Handler(save, "btnOK_Click")))
            save.tbxSavesearch.Text = ssName
            Assert.Empty(AppDocumentsTests.Answering(Sub() AppDocumentsTests.Handler(save, "btnOK_Click")))
            save.Dispose()
            Dim ssno As Object = AppDocumentsTests.Scalar("select SSNO from SAVESEARCH where SSNAME = @p0", ssName)
            Assert.NotNull(ssno)
            Assert.Equal("Y", CStr(AppDocumentsTests.Scalar("select SFNAME from SAVESEARCH where SSNO = @p0", ssno)))
            Assert.Equal(token.ToUpper(), CStr(AppDocumentsTests.Scalar("select SEARCHTEXT from SAVESEARCH where SSNO = @p0", ssno)).ToUpper())
            save = New frmSaveSearch
            save.Show()
            save.tbxSavesearch.Text = ssName.ToUpper()
            Assert.Single(AppDocumentsTests.Answering(Sub() AppDocumentsTests.Handler(save, "btnOK_Click")))
            save.Dispose()
            Assert.Equal(1, CInt(AppDocumentsTests.Scalar("select count(*) from SAVESEARCH where upper(SSNAME) = @p0", ssName.ToUpper())))

            ' The saved search runs again from the tree and finds the same files.
            Dim node As TreeListNode = SavedSearchNode(ssno)
            objMain.trvSearch.SetFocusedNode(node)
            AppDocumentsTests.Handler(objMain, "trvSearch_DoubleClick")
            found = GridIds()
            Assert.Contains(f1, found)
            Assert.Contains(f2, found)
            Assert.DoesNotContain(f3, found)

            ' Delete the saved search from the tree's menu (answer Yes).
            objMain.trvSearch.SetFocusedNode(node)
            blnClickOnGrid = False
            AppDocumentsTests.Answering(Sub() objMain.popupSaveSearchDelete.PerformClick(), DialogResult.Yes)
            Assert.Equal(0, CInt(AppDocumentsTests.Scalar("select count(*) from SAVESEARCH where SSNO = @p0", ssno)))
            ' Search from the folder once more while these results stand: Refresh (View menu) on
            ' the folder brings up the results' tab, and its own grid is the active one (checked at
            ' the end, once the search below has set the window back).
            OpenFolder(cab(0), cab(1))
            objMain.popSearchTree.PerformClick()
            objMain.mnuRefresh.Enabled = True
            objMain.mnuRefresh.PerformClick()
            Dim refreshedTab As String = CStr(objMain.tcMain.SelectedTabPage.Tag)
            Dim refreshedGrid As Boolean = objMain.tcMain.SelectedTabPage.Controls(0) Is objMain.gvActiveView.GridControl
            ' A later word starting with a star is a wildcard: "*<token>.txt" finds the file ending so.
            OpenFolder(cab(0), cab(1))
            objMain.popSearchTree.PerformClick()
            frm = OpenSearchForm()
            frm.cbkFileName.Checked = True
            frm.rdoOption.SelectedIndex = 0
            frm.txtSearchText.Text = "nomatch *" & token & ".txt"
            Assert.Empty(AppDocumentsTests.Answering(Sub() frm.cmdSearch_Click(Nothing, EventArgs.Empty)))
            Assert.Equal(New List(Of String) From {f2}, GridIds())
            Assert.Equal("<Search>", refreshedTab)
            Assert.True(refreshedGrid, "Refresh showed the results' tab with another tab's grid active")
        Finally
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If TypeOf f Is frmSearch Then f.Dispose()
            Next
            AppDocumentsTests.Exec("delete from SSPROFILE where SSNO in (select SSNO from SAVESEARCH where SSNAME = @p0)", ssName)
            AppDocumentsTests.Exec("delete from SAVESEARCH where SSNAME = @p0", ssName)
            AppDocumentsTests.RemoveCabinet(If(cab Is Nothing, Nothing, cab(0)))
        End Try
    End Sub

    ' Two files and a folder sent to a folder (frmExport -> clsFile.ExportTo) land there with
    ' their names and content; with no folder chosen nothing is written; the two files e-mailed as
    ' attachments (MAPI stand-in) make one .eml holding both.
    <Fact>
    Public Sub SendToFolderAndEmail()
        AppDocumentsTests.Start()
        Dim cab() As String = Nothing
        Dim dest As String = IO.Path.Combine(IO.Path.GetTempPath(), Unique("SendTo").Replace(" ", "_"))
        Dim eml As String = Nothing
        Try
            cab = MakeFolder("Send")
            Dim f1 As String = NewFile(cab(1), "letter.txt", "letter body")
            Dim f2 As String = NewFile(cab(1), "invoice.txt", "invoice body")
            OpenFolder(cab(0), cab(1))
            SelectRows(f1, f2)
            blnClickOnGrid = True
            IO.Directory.CreateDirectory(dest)
            ' No folder chosen: ExportTo writes nothing.
            objMain.folDlg = New FolderBrowserDialog
            Dim exp As New frmExport
            exp.ShowDialog()
            Assert.Empty(IO.Directory.GetFileSystemEntries(dest))
            objMain.folDlg.SelectedPath = dest
            exp = New frmExport
            exp.ShowDialog()
            Assert.Equal("letter body", IO.File.ReadAllText(IO.Path.Combine(dest, "letter.txt")))
            Assert.Equal("invoice body", IO.File.ReadAllText(IO.Path.Combine(dest, "invoice.txt")))
            ' The folder itself, from the tree: a folder of that name holding both files.
            blnClickOnGrid = False
            exp = New frmExport
            exp.ShowDialog()
            objMain.folDlg = Nothing
            Dim folderName As String = CStr(AppDocumentsTests.Scalar("select FOLDERNAME from FOLDERSTRUCTURE where FOLDERID = @p0", cab(1)))
            Assert.Equal(2, IO.Directory.GetFiles(IO.Path.Combine(dest, folderName)).Length)

            ' E-mail: one message with both files attached.
            blnClickOnGrid = True
            SelectRows(f1, f2)
            objMain.popEmailasAttchment.PerformClick()
            eml = objMain.AxMAPIMessages1.LastSentFile
            Assert.True(IO.File.Exists(eml))
            Dim mail As String = IO.File.ReadAllText(eml)
            Assert.Contains("filename=""letter.txt""", mail)
            Assert.Contains("filename=""invoice.txt""", mail)
            Assert.Contains(Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("invoice body")), mail)
        Finally
            If IO.Directory.Exists(dest) Then IO.Directory.Delete(dest, True)
            If eml IsNot Nothing AndAlso IO.File.Exists(eml) Then IO.File.Delete(eml)
            ' The attachments the e-mail command exported to its temp folder.
            For Each n As String In {"letter.txt", "invoice.txt"}
                Dim p As String = IO.Path.Combine(IO.Path.GetTempPath(), "Melranex", "Email", n)
                If IO.File.Exists(p) Then IO.File.Delete(p)
            Next
            AppDocumentsTests.RemoveCabinet(If(cab Is Nothing, Nothing, cab(0)))
        End Try
    End Sub

    ' Runs action while a timer drives the repository picker (016) the code opens: it opens the
    ' cabinet, chooses the folder and presses OK; with folder Nothing it closes the picker.
    Private Shared Sub Picking(cabinet As String, folder As String, action As Action)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If TypeOf f Is OpenVault.frmOpenvault AndAlso f.Visible Then
                                       t.Stop()
                                       If folder IsNot Nothing Then
                                           Dim lv As ListView = DirectCast(f.Controls.Find("lvdrfl", True)(0), ListView)
                                           For Each itemName As String In {cabinet, folder}
                                               For Each it As ListViewItem In lv.Items
                                                   it.Selected = (it.Text = itemName)
                                               Next
                                               If itemName = cabinet Then GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lv, New Object() {EventArgs.Empty})
                                           Next
                                           GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.Controls.Find("btnOk", True)(0), New Object() {EventArgs.Empty})
                                       End If
                                       If f.Visible Then f.Close()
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
    End Sub

    Private Shared Sub FocusRow(id As String)
        For r As Integer = 0 To objMain.gvActiveView.RowCount - 1
            If Convert.ToString(objMain.gvActiveView.GetRowCellValue(r, "ID")).Trim() = id Then
                objMain.gvActiveView.ClearSelection()
                objMain.gvActiveView.FocusedRowHandle = r
                objMain.gvActiveView.SelectRow(r)
            End If
        Next
        Assert.Equal(id, Convert.ToString(objMain.gvActiveView.GetFocusedRowCellValue("ID")).Trim())
    End Sub

    ' Two files linked into another folder through the repository picker (CONTAINER.LINKTO,
    ' "Link to <name>.lnk"); a picker closed without a choice links nothing; frmLinkFiles lists
    ' the link.
    <Fact>
    Public Sub LinkFiles()
        AppDocumentsTests.Start()
        Dim cab() As String = Nothing
        Dim regVault As Object = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OpenVault")
        Try
            cab = MakeFolder("Link")
            Dim cabName As String = CStr(AppDocumentsTests.Scalar("select DRAWERNAME from DRAWER where DRAWERID = @p0", cab(0)))
            Dim rootId As String = CStr(AppDocumentsTests.Scalar("select FOLDERID from DRAWER where DRAWERID = @p0", cab(0)))
            Dim target As String = Unique("Link target")
            AppDocumentsTests.NewFolder(rootId, target)
            Dim targetId As String = CStr(AppDocumentsTests.Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERNAME = @p0", target))
            Dim f1 As String = NewFile(cab(1), "contract.txt", "contract")
            Dim f2 As String = NewFile(cab(1), "offer.txt", "offer")
            OpenFolder(cab(0), cab(1))
            blnClickOnGrid = True
            ' The picker closed without a choice: no link.
            FocusRow(f1)
            Picking(cabName, Nothing, Sub() objMain.popCreateLinkGrid.PerformClick())
            Assert.Equal(0, CInt(AppDocumentsTests.Scalar("select count(*) from CONTAINER where LINKTO = @p0", f1)))
            For Each f As String In {f1, f2}
                OpenFolder(cab(0), cab(1))
                FocusRow(f)
                Picking(cabName, target, Sub() objMain.popCreateLinkGrid.PerformClick())
            Next
            Assert.Equal(targetId, CStr(AppDocumentsTests.Scalar("select FOLDERID from CONTAINER where LINKTO = @p0", f1)))
            Assert.Equal("Link to contract.txt.lnk", CStr(AppDocumentsTests.Scalar("select FILENAME from CONTAINER where LINKTO = @p0", f1)))
            Assert.Equal(targetId, CStr(AppDocumentsTests.Scalar("select FOLDERID from CONTAINER where LINKTO = @p0", f2)))

            ' frmLinkFiles (properties, "linked to") lists the link in the target folder.
            Dim lf As New frmLinkFiles(f1, "contract.txt")
            lf.Show()
            Dim links As DataTable = DirectCast(lf.gdLinkTo.DataSource, DataTable)
            Assert.Equal(1, links.Rows.Count)
            Assert.EndsWith(target & "\Link to contract.txt.lnk", CStr(links.Rows(0)("Location Path")))
            lf.Dispose()

        Finally
            If cab IsNot Nothing Then
                AppDocumentsTests.Exec("delete from AUDITTRAIL where FILEID in (select FILEID from CONTAINER where LINKTO in (select FILEID from CONTAINER where FOLDERID = @p0))", cab(1))
                AppDocumentsTests.Exec("delete from AUDITEVENT where FILEID in (select FILEID from CONTAINER where LINKTO in (select FILEID from CONTAINER where FOLDERID = @p0))", cab(1))
                AppDocumentsTests.Exec("delete from FILEPROFILE where FILEID in (select FILEID from CONTAINER where LINKTO in (select FILEID from CONTAINER where FOLDERID = @p0))", cab(1))
                AppDocumentsTests.Exec("delete from CONTAINER where LINKTO in (select FILEID from CONTAINER where FOLDERID = @p0)", cab(1))
            End If
            If regVault IsNot Nothing Then Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OpenVault", regVault)
            AppDocumentsTests.RemoveCabinet(If(cab Is Nothing, Nothing, cab(0)))
        End Try
    End Sub

    ' Notes of a file (right panel, double-click -> frmNotes): two notes added one after the
    ' other land in CONTAINER.NOTES in order, and the panel shows them; an empty note is not saved.
    <Fact>
    Public Sub NotesOfAFile()
        AppDocumentsTests.Start()
        Dim cab() As String = Nothing
        Try
            cab = MakeFolder("Notes")
            Dim f1 As String = NewFile(cab(1), "minutes.txt", "minutes")
            Dim f2 As String = NewFile(cab(1), "agenda.txt", "agenda")
            OpenFolder(cab(0), cab(1))
            blnClickOnGrid = True
            Dim first As String = Unique("first note")
            Dim second As String = Unique("second note")
            For Each noteText As String In {first, "", second}
                FocusRow(f1)
                objMain.txtNotes.Text = Convert.ToString(objMain.gvActiveView.GetFocusedRowCellValue("Notes"))
                Dim t As New Timer With {.Interval = 200}
                AddHandler t.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If TypeOf f Is frmNotes AndAlso f.Visible Then
                                               t.Stop()
                                               Dim fn As frmNotes = DirectCast(f, frmNotes)
                                               fn.txtAddNotes.Text = noteText
                                               If noteText <> "" Then AppDocumentsTests.Handler(f, "btnOk_Click")
                                               f.Close()
                                           End If
                                       Next
                                   End Sub
                t.Start()
                AppDocumentsTests.Handler(objMain, "txtNotes_DoubleClick")
                t.Dispose()
            Next
            Dim saved As String = CStr(AppDocumentsTests.Scalar("select NOTES from CONTAINER where FILEID = @p0", f1))
            Assert.True(saved.IndexOf(first) >= 0 AndAlso saved.IndexOf(first) < saved.IndexOf(second), saved)
            Assert.EndsWith(second, saved)
            Assert.EndsWith(second, objMain.txtNotes.Text)
            Assert.Equal("", CStr(AppDocumentsTests.Scalar("select NOTES from CONTAINER where FILEID = @p0", f2)))
            ' A note that would take the notes past 4950 characters (stamp and blank line counted) is
            ' refused with a message, and Save stays on so the text can be shortened.
            FocusRow(f2)
            Dim nf As New frmNotes
            nf.Show()
            nf.txtNotes.Text = New String("n"c, 3990)
            nf.txtAddNotes.Text = New String("a"c, 1000)
            Dim shown As List(Of String) = AppDocumentsTests.Answering(Sub() AppDocumentsTests.Handler(nf, "btnOk_Click"))
            Assert.Contains("4950", Assert.Single(shown))
            Assert.True(nf.btnOk.Enabled)
            nf.Dispose()
            Assert.Equal("", CStr(AppDocumentsTests.Scalar("select NOTES from CONTAINER where FILEID = @p0", f2)))
        Finally
            AppDocumentsTests.RemoveCabinet(If(cab Is Nothing, Nothing, cab(0)))
        End Try
    End Sub

    ' Runs action while a timer looks at the first visible form of type T the code opens, hands it
    ' to look, and closes it.
    Private Shared Sub WithDialog(Of T As Form)(look As Action(Of T), action As Action)
        Dim tm As New Timer With {.Interval = 200}
        Dim failure As Exception = Nothing
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                    If TypeOf f Is T AndAlso f.Visible Then
                                        tm.Stop()
                                        Try
                                            look(DirectCast(f, T))
                                        Catch ex As Exception
                                            failure = ex
                                        Finally
                                            f.Close()
                                        End Try
                                    End If
                                Next
                            End Sub
        tm.Start()
        Try
            action()
        Finally
            tm.Stop()
            tm.Dispose()
        End Try
        If failure IsNot Nothing Then Throw New Exception("in the dialog", failure)
    End Sub

    ' Two files chosen for burning (mnuBurnToCDDVD -> frmBurnToCD) and the archive to CD/DVD
    ' (main menu Archive -> frmArchiveToCD): the burner stand-in finds no drive, so no device is
    ' offered and Burn stays off; nothing is written.
    <Fact>
    Public Sub BurnAndArchiveWithoutDrive()
        AppDocumentsTests.Start()
        Dim cab() As String = Nothing
        Try
            cab = MakeFolder("Burn")
            Dim f1 As String = NewFile(cab(1), "scan1.txt", "scan one")
            Dim f2 As String = NewFile(cab(1), "scan2.txt", "scan two")
            OpenFolder(cab(0), cab(1))
            SelectRows(f1, f2)
            blnClickOnGrid = True
            Dim seenBurn As Boolean = False
            WithDialog(Of frmBurnToCD)(Sub(f)
                                           seenBurn = True
                                           Dim dt As DataTable = DirectCast(GetType(frmBurnToCD).GetField("dtTable", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(f), DataTable)
                                           Assert.Equal(2, dt.Rows.Count)
                                           Assert.Equal(0, f.cmbDevices.Properties.Items.Count)
                                           Assert.False(f.cmdBurn.Enabled)
                                       End Sub, Sub()
                                                     ' Enabled by the grid selection (MenuEnableDisable on mouse-up).
                                                     objMain.mnuBurnToCDDVD.Enabled = True
                                                     objMain.mnuBurnToCDDVD.PerformClick()
                                                 End Sub)
            Assert.True(seenBurn)
            Dim seenArchive As Boolean = False
            WithDialog(Of frmArchiveToCD)(Sub(f)
                                              seenArchive = True
                                              Assert.Equal(0, f.cmbDevices.Properties.Items.Count)
                                              Assert.False(f.cmdBurn.Enabled)
                                          End Sub, Sub() objMain.miArchiveCDDVD.PerformClick())
            Assert.True(seenArchive)
            ' The burn's first step (StartCdburning: clsFile.Export of the chosen rows' paths) keeps a
            ' folder's subfolders under it, one whose name holds the folder's name too.
            AppDocumentsTests.NewFolder(cab(1), "Sub")
            Dim subId As String = CStr(AppDocumentsTests.Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @p0 and FOLDERNAME = 'Sub'", cab(1)))
            AppDocumentsTests.NewFolder(subId, "SubX")
            OpenFolder(cab(0), cab(1))
            SelectRows(subId)
            blnClickOnGrid = True
            blnShowProgresbar = False
            Dim dest As String = IO.Path.Combine(IO.Path.GetTempPath(), "burnexport" & Guid.NewGuid().ToString("N"))
            clsFile.Export(New String() {CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.GetSelectedRows()(0), "Path"))}, dest, True)
            Assert.True(IO.Directory.Exists(IO.Path.Combine(dest, "Sub", "SubX")))
            IO.Directory.Delete(dest, True)
        Finally
            AppDocumentsTests.RemoveCabinet(If(cab Is Nothing, Nothing, cab(0)))
        End Try
    End Sub
    ' Property criteria (frmSearch profile search -> frmAdvSearch): Author Is <value> keeps the
    ' file whose Author matches out of two found by name; the saved search keeps the criterion
    ' (SSPROFILE) and runs again with it.
    <Fact>
    Public Sub SearchByPropertySaved()
        AppDocumentsTests.Start()
        Dim cab() As String = Nothing
        Dim token As String = "zp" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim author As String = Unique("Author")
        Dim ssName As String = Unique("Property search")
        Try
            cab = MakeFolder("Property")
            Dim f1 As String = NewFile(cab(1), token & " memo.txt", "one")
            Dim f2 As String = NewFile(cab(1), token & " note.txt", "two")
            For Each f As String In {f1, f2}
                objDB.storeProcedureNonQuery("ASSIGN_GENERALPROPERTY", New ArrayList From {"FID"}, New ArrayList From {f})
            Next
            AppDocumentsTests.Exec("update FILEPROFILE set PROPERTYVALUE = @p0 where FILEID = @p1 and PROPERTYID = 'PR0001'", author, f1)
            AppDocumentsTests.Exec("update FILEPROFILE set PROPERTYVALUE = 'someone else' where FILEID = @p0 and PROPERTYID = 'PR0001'", f2)
            OpenFolder(cab(0), cab(1))
            ' DevExpress moves the focus to a neighbour when the focused node is removed (an earlier
            ' saved search deleted); the stand-in keeps the removed node focused.
            objMain.trvSearch.SetFocusedNode(objMain.trvSearch.Nodes(0))
            objMain.popSearchTree.PerformClick()
            Dim frm As frmSearch = OpenSearchForm()
            Assert.NotNull(frm)
            frm.cbkFileName.Checked = True
            frm.rdoOption.SelectedIndex = 0
            frm.txtSearchText.Text = token
            AppDocumentsTests.Handler(frm, "cmdProfile_Click")
            ' DevExpress shows the first of these choices selected (item values Nothing); the stand-in starts at -1.
            frm.rdoAdvCond.SelectedIndex = 0
            frm.rdoCondition.SelectedIndex = 0
            WithDialog(Of frmAdvSearch)(Sub(f)
                                            AppDocumentsTests.Handler(f, "lkupProfile_GotFocus")
                                            f.lkupProfile.EditValue = "PF0001"
                                            f.lkupProperty.EditValue = "PR0001"
                                            f.cmbCriteria.SelectedIndex = 0
                                            f.cmbProptyVal.Text = author
                                            Assert.True(f.cmdAdd.Enabled)
                                            f.cmdAdd.PerformClick()
                                        End Sub, Sub() AppDocumentsTests.Handler(frm, "cmdAdd_Click"))
            Assert.Equal(1, frm.gvProfileSearch.RowCount)
            Assert.Empty(AppDocumentsTests.Answering(Sub() frm.cmdSearch_Click(Nothing, EventArgs.Empty)))
            Dim found As List(Of String) = GridIds()
            Assert.Contains(f1, found)
            Assert.DoesNotContain(f2, found)

            Dim save As New frmSaveSearch
            save.Show()
            save.tbxSavesearch.Text = ssName
            Assert.Empty(AppDocumentsTests.Answering(Sub() AppDocumentsTests.Handler(save, "btnOK_Click")))
            save.Dispose()
            Dim ssno As Object = AppDocumentsTests.Scalar("select SSNO from SAVESEARCH where SSNAME = @p0", ssName)
            Assert.Equal("Y", CStr(AppDocumentsTests.Scalar("select ADVSEARCH from SAVESEARCH where SSNO = @p0", ssno)))
            Assert.Equal(author, CStr(AppDocumentsTests.Scalar("select VAL from SSPROFILE where SSNO = @p0 and PROPERTYID = 'PR0001'", ssno)))

            ' Run again from the saved-search tree: the criterion still applies.
            objMain.trvSearch.SetFocusedNode(SavedSearchNode(ssno))
            AppDocumentsTests.Handler(objMain, "trvSearch_DoubleClick")
            found = GridIds()
            Assert.Contains(f1, found)
            Assert.DoesNotContain(f2, found)
        Finally
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If TypeOf f Is frmSearch Then f.Dispose()
            Next
            AppDocumentsTests.Exec("delete from SSPROFILE where SSNO in (select SSNO from SAVESEARCH where SSNAME = @p0)", ssName)
            AppDocumentsTests.Exec("delete from SAVESEARCH where SSNAME = @p0", ssName)
            AppDocumentsTests.RemoveCabinet(If(cab Is Nothing, Nothing, cab(0)))
        End Try
    End Sub
    ' A search of the whole vault (Search toolbar, Look In "Melranex") saved and run again
    ' from the saved-search tree finds its file again.
    <Fact>
    Public Sub SavedVaultSearchFindsItsFileAgain()
        AppDocumentsTests.Start()
        Dim cab() As String = Nothing
        Dim token As String = "zr" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim ssName As String = Unique("Vault search")
        Try
            cab = MakeFolder("Vault")
            Dim f1 As String = NewFile(cab(1), token & " report.txt", "one")
            Dim f2 As String = NewFile(cab(1), "other.txt", "two")
            objMain.tbtnSearch.PerformClick()
            Dim frm As frmSearch = OpenSearchForm()
            Assert.Equal("Melranex", frm.btnEdit.Text)
            frm.cbkFileName.Checked = True
            frm.rdoOption.SelectedIndex = 0
            frm.txtSearchText.Text = token
            Assert.Empty(AppDocumentsTests.Answering(Sub() frm.cmdSearch_Click(Nothing, EventArgs.Empty)))
            Assert.Contains(f1, GridIds())
            Dim save As New frmSaveSearch
            save.Show()
            save.tbxSavesearch.Text = ssName
            Assert.Empty(AppDocumentsTests.Answering(Sub() AppDocumentsTests.Handler(save, "btnOK_Click")))
            save.Dispose()
            Dim ssno As Object = AppDocumentsTests.Scalar("select SSNO from SAVESEARCH where SSNAME = @p0", ssName)
            Assert.Equal("Melranex", CStr(AppDocumentsTests.Scalar("select SPATH from SAVESEARCH where SSNO = @p0", ssno)))
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If TypeOf f Is frmSearch Then f.Dispose()
            Next
            OpenFolder(cab(0), cab(1))
            objMain.trvSearch.SetFocusedNode(SavedSearchNode(ssno))
            AppDocumentsTests.Handler(objMain, "trvSearch_DoubleClick")
            Assert.Contains(f1, GridIds())
            Assert.DoesNotContain(f2, GridIds())
        Finally
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If TypeOf f Is frmSearch Then f.Dispose()
            Next
            objMain.Enabled = True
            ' The tree's root focused again, as the user leaves it (see SearchByPropertySaved).
            objMain.trvSearch.SetFocusedNode(objMain.trvSearch.Nodes(0))
            AppDocumentsTests.Exec("delete from SAVESEARCH where SSNAME = @p0", ssName)
            AppDocumentsTests.RemoveCabinet(If(cab Is Nothing, Nothing, cab(0)))
        End Try
    End Sub
    ' Main menu Archive > to other locations (ExporEntireRepository): the folder chosen in the
    ' folder dialog gets Docsvault\<cabinet>\<folder>\<file> copies of the store's files, and an
    ' older version beside its file as <name><version id after the file id><extension>.
    <Fact>
    Public Sub ArchiveToOtherLocation()
        AppDocumentsTests.Start()
        Dim cab() As String = Nothing
        Dim dest As String = IO.Path.Combine(IO.Path.GetTempPath(), Unique("Archive").Replace(" ", "_"))
        Dim seen As New List(Of String)
        Try
            cab = MakeFolder("Archive")
            Dim f1 As String = NewFile(cab(1), "ledger.txt", "ledger")
            Dim f2 As String = NewFile(cab(1), "budget.txt", "budget")
            AppDocumentsTests.NewVersion(cab(1), f1, dest & "out", "ledger two", "second")
            IO.Directory.CreateDirectory(dest)
            Dim tm As New Timer With {.Interval = 200}
            AddHandler tm.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If Not f.Visible OrElse Not f.Modal Then Continue For
                                        Dim fbd As FolderBrowserDialog = Nothing
                                        For Each fi As Reflection.FieldInfo In f.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
                                            If TypeOf fi.GetValue(f) Is FolderBrowserDialog Then fbd = DirectCast(fi.GetValue(f), FolderBrowserDialog)
                                        Next
                                        If fbd IsNot Nothing Then
                                            GetType(FolderBrowserDialog).GetField("selectedPath", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(fbd, dest)
                                            DirectCast(GetType(FolderBrowserDialog).GetField("okButton", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(fbd), Button).PerformClick()
                                            seen.Add("folder dialog")
                                        Else
                                            Dim fld As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                            seen.Add(f.Text & If(fld Is Nothing, "", "|" & CStr(fld.GetValue(f))))
                                            f.DialogResult = DialogResult.OK
                                            f.Close()
                                        End If
                                    Next
                                End Sub
            tm.Start()
            objMain.miArciveHarddrive.PerformClick()
            tm.Stop()
            tm.Dispose()
            Dim cabName As String = CStr(AppDocumentsTests.Scalar("select DRAWERNAME from DRAWER where DRAWERID = @p0", cab(0)))
            Dim folderName As String = CStr(AppDocumentsTests.Scalar("select FOLDERNAME from FOLDERSTRUCTURE where FOLDERID = @p0", cab(1)))
            Dim dir As String = IO.Path.Combine(dest, "Docsvault", cabName, folderName)
            Assert.True(IO.File.Exists(IO.Path.Combine(dir, "ledger.txt")), String.Join(";", seen) & "|" & String.Join(";", IO.Directory.GetFileSystemEntries(dest, "*", IO.SearchOption.AllDirectories).Take(10)))
            Assert.Equal("budget", IO.File.ReadAllText(IO.Path.Combine(dir, "budget.txt")))
            Assert.Equal("ledger two", IO.File.ReadAllText(IO.Path.Combine(dir, "ledger.txt")))
            Dim verId As String = CStr(AppDocumentsTests.Scalar("select FILEID from FILEVERSION where FILEID starting with @p0", f1))
            Assert.Equal("ledger", IO.File.ReadAllText(IO.Path.Combine(dir, "ledger" & verId.Substring(10) & ".txt")))
        Finally
            For Each d As String In {dest, dest & "out"}
                If IO.Directory.Exists(d) Then IO.Directory.Delete(d, True)
            Next
            ' The vault's root shown again: NewVersion left the folder removed below open.
            objMain.trvExplorer.SetFocusedNode(objMain.trvExplorer.Nodes(0))
            objMain.FillTabPage()
            AppDocumentsTests.RemoveCabinet(If(cab Is Nothing, Nothing, cab(0)))
        End Try
    End Sub

    ' A folder path (no "\\server") given to the network listing for the grid lists the folder's
    ' subfolders.
    <Fact>
    Public Sub NetworkListingOfAFolderListsItsSubfolders()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), Unique("Net").Replace(" ", "_"))
        IO.Directory.CreateDirectory(IO.Path.Combine(dir, "Shared"))
        Try
            Dim found As ArrayList = New clsEntireNetwork(True).EntireNetwork(dir)
            Assert.Equal({IO.Path.Combine(dir, "Shared")}, If(found, New ArrayList).Cast(Of String).ToArray())
        Finally
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ' Archive to CD/DVD prepares the first disc in the temp folder's Melranex\Export\Disk1: a file
    ' the store keeps in its Docs folder itself is copied there under its own name.
    <Fact>
    Public Sub ArchivePreparesAFileOfTheDocsFolderItself()
        AppDocumentsTests.Start()
        Dim cab() As String = Nothing
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), Unique("ArchiveCD").Replace(" ", "_")) & "/"
        Dim rootFile As String = Nothing
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Try
            cab = MakeFolder("ArchiveCD")
            Dim id As String = NewFile(cab(1), "minutes.txt", "minutes")
            rootFile = IO.Path.Combine(strDocsPath, id & ".txt")
            IO.File.WriteAllText(rootFile, "minutes")
            Using f As New frmArchiveToCD
                f.Show()
                GetType(frmArchiveToCD).GetField("TmpDir", flags).SetValue(f, tmp)
                GetType(frmArchiveToCD).GetField("splitSize", flags).SetValue(f, 1L << 30)
                Assert.True(CBool(GetType(frmArchiveToCD).GetMethod("MakeData", flags).Invoke(f, Nothing)))
                CType(GetType(frmArchiveToCD).GetField("tmrProgress", flags).GetValue(f), Threading.Timer).Dispose()
            End Using
            Assert.Equal("minutes", IO.File.ReadAllText(tmp & "Melranex/Export/Disk1/minutes.txt"))
        Finally
            If rootFile IsNot Nothing Then IO.File.Delete(rootFile)
            If IO.Directory.Exists(tmp) Then IO.Directory.Delete(tmp, True)
            AppDocumentsTests.RemoveCabinet(If(cab Is Nothing, Nothing, cab(0)))
        End Try
    End Sub

    ' A burner with three drives, the second a CD writer only.
    Private Class ThreeDrives
        Inherits AxMCDBXLib.AxMCDBControl
        Public Selected As Short = -1
        Public Overrides Function DeviceCount() As Short
            Return 3
        End Function
        Public Overrides Function DeviceName(ByVal deviceId As Short) As String
            Return {"0,DVD-RW One", "1,CD-RW Two", "2,DVD-RW Three"}(deviceId)
        End Function
        Public Overrides Function SelectDevice(ByVal deviceId As Short) As Boolean
            Selected = deviceId
            Return True
        End Function
    End Class

    ' Archive to DVD lists only the DVD writers: the second entry of that list selects the second
    ' DVD writer (device 2), not device 1, the CD writer.
    <Fact>
    Public Sub ArchiveToDvdSelectsThePickedDvdWriter()
        Using f As New frmArchiveToCD
            Dim drives As New ThreeDrives
            f.MCDBurner = drives
            f.rbtnExportType.SelectedIndex = 1
            Assert.Equal({"DVD-RW One", "DVD-RW Three"}, f.cmbDevices.Properties.Items.Cast(Of Object).Select(Function(x) CStr(x)).ToArray())
            f.cmbDevices.SelectedIndex = 1
            Assert.Equal(2S, drives.Selected)
        End Using
    End Sub

    ' The drives holding a disc of type 4 (DiscIs 4) that writes at 16x.
    Private Class CdAt16x
        Inherits ThreeDrives
        Private speed As Integer
        Public Overrides Function DeviceIsBurner() As Boolean
            Return True
        End Function
        Public Overrides Function TestUnitReady() As Boolean
            Return True
        End Function
        Public Overrides Function Writable() As Boolean
            Return True
        End Function
        Public Overrides Function DiscIs() As Short
            Return 4
        End Function
        Public Overrides Function MaxWriteSpeed() As Integer
            Return 2823
        End Function
        Public Overrides Sub SetDeviceSpeed(ByVal readSpeed As Integer, ByVal writeSpeed As Integer)
            speed = writeSpeed
        End Sub
        Public Overrides Function WriteSpeed() As Integer
            Return speed
        End Function
    End Class

    ' A disc of type 4 passes the media check as a CD: archive, burn and media backup list CD
    ' speeds up to 16x, not speeds divided by a DVD's 8.
    <Fact>
    Public Sub CdSpeedsOfADiscOfType4()
        Using a As New frmArchiveToCD, b As New frmBurnToCD(New DataTable, True), c As New frmBackupRestore(True)
            a.MCDBurner = New CdAt16x
            b.MCDBurner = New CdAt16x
            c.MCDBurner = New CdAt16x
            a.rbtnExportType.SelectedIndex = 0
            a.cmbDevices.Properties.Items.Add("CD-RW Two")
            b.cmbDevices.Properties.Items.Add("CD-RW Two")
            c.cmbBackupDevice.Properties.Items.Add("CD-RW Two")
            For Each f As Form In {a, b, c}
                f.GetType().GetMethod("MediaCheck", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, Nothing)
            Next
            Assert.Equal("16x (2400 KB/s)", CStr(a.cmbSpeed.Properties.Items(a.cmbSpeed.Properties.Items.Count - 1)))
            Assert.Equal("16x (2400 KB/s)", CStr(b.cmbSpeed.Properties.Items(b.cmbSpeed.Properties.Items.Count - 1)))
            Assert.Equal("16x (2400 KB/s)", CStr(c.cmbSpeed.Properties.Items(c.cmbSpeed.Properties.Items.Count - 1)))
        End Using
    End Sub
End Class
