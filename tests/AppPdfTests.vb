Imports Xunit
Imports Microsoft.Win32
Imports DranoLia
Imports DranoLia.MainModule
Imports FirebirdSql.Data.FirebirdClient
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO

' 002 App: the PDF preview, PDF editing and scanning. Needs the install step, the
' Firebird server and a display (Xvfb). The program's modal dialogs are answered by a timer.
<Collection("DVPro client")>
Public Class AppPdfTests

    ' Answers the modal forms the program opens: each showing of a form of a listed type is handled once.
    Friend Class Answerer
        Implements IDisposable
        Private ReadOnly tmr As New Timer With {.Interval = 100}
        Private ReadOnly handlers As New List(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
        Private ReadOnly done As New HashSet(Of Form)
        Public ReadOnly Errors As New List(Of Exception)
        Public Sub New()
            AddHandler tmr.Tick, AddressOf Tick
            tmr.Start()
        End Sub
        Public Sub Add(ByVal match As Func(Of Form, Boolean), ByVal answer As Action(Of Form))
            handlers.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(match, answer))
        End Sub
        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
            done.RemoveWhere(Function(d) Not d.Visible)
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If done.Contains(f) OrElse Not f.Visible Then Continue For
                For Each h In handlers
                    If h.Key(f) Then
                        done.Add(f)
                        ' Run after the tick, so that the timer ticks on inside the dialogs it opens.
                        Dim answer As Action(Of Form) = h.Value
                        f.BeginInvoke(New MethodInvoker(Sub()
                                                            Try
                                                                answer.Invoke(f)
                                                            Catch ex As Exception
                                                                Errors.Add(ex)
                                                            End Try
                                                        End Sub))
                        Exit For
                    End If
                Next
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            tmr.Stop()
            tmr.Dispose()
        End Sub
    End Class

    Private Shared Function Field(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType().GetField(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.IgnoreCase).GetValue(o)
    End Function

    Private Shared Sub SetField(ByVal o As Object, ByVal name As String, ByVal value As Object)
        o.GetType().GetField(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.IgnoreCase).SetValue(o, value)
    End Sub

    Private Shared Sub Invoke(ByVal o As Object, ByVal name As String, ByVal ParamArray args() As Object)
        o.GetType().GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.IgnoreCase).Invoke(o, args)
    End Sub

    ' A PDF whose pages are told apart by their widths (points).
    Friend Shared Sub MakePdf(ByVal file As String, ByVal ParamArray widths() As Integer)
        Using doc As New PdfDocument()
            For Each w As Integer In widths
                Dim pg As PdfPage = doc.AddPage()
                pg.Width = PdfSharp.Drawing.XUnit.FromPoint(w)
                pg.Height = PdfSharp.Drawing.XUnit.FromPoint(800)
            Next
            doc.Save(file)
        End Using
    End Sub

    ' A PDF whose pages each have a width (points) and a line of text (Helvetica).
    Private Shared Sub MakeTextPdf(ByVal file As String, ByVal widths() As Integer, ByVal texts() As String)
        Using doc As New PdfDocument()
            Dim font As New PdfDictionary(doc)
            font.Elements.SetName("/Type", "/Font")
            font.Elements.SetName("/Subtype", "/Type1")
            font.Elements.SetName("/BaseFont", "/Helvetica")
            doc.Internals.AddObject(font)
            For i As Integer = 0 To widths.Length - 1
                Dim pg As PdfPage = doc.AddPage()
                pg.Width = PdfSharp.Drawing.XUnit.FromPoint(widths(i))
                pg.Height = PdfSharp.Drawing.XUnit.FromPoint(800)
                Dim fonts As New PdfDictionary(doc)
                fonts.Elements.SetReference("/F1", font)
                pg.Resources.Elements("/Font") = fonts
                pg.Contents.AppendContent().CreateStream(System.Text.Encoding.ASCII.GetBytes("BT /F1 20 Tf 20 700 Td (" & texts(i) & ") Tj ET"))
            Next
            doc.Save(file)
        End Using
    End Sub

    ' Saves the PDF anew with a password (user, and owner unless another owner password is given).
    Private Shared Sub Lock(ByVal file As String, ByVal password As String, Optional ByVal owner As String = Nothing)
        Using doc As PdfDocument = PdfReader.Open(file, PdfDocumentOpenMode.Modify)
            doc.SecuritySettings.UserPassword = password
            doc.SecuritySettings.OwnerPassword = If(owner, password)
            doc.Save(file)
        End Using
    End Sub

    Private Shared Function StoreFile(ByVal fileId As String) As String
        Return (strDocsPath & "\" & GetPath(fileId, "N").Split(">"c)(0) & ".pdf").Replace("\", "/")
    End Function

    Private Shared Function Widths(ByVal file As String, Optional ByVal password As String = "") As List(Of Integer)
        Dim l As New List(Of Integer)
        Using doc As PdfDocument = PdfReader.Open(file, password, PdfDocumentOpenMode.Import)
            For Each pg As PdfPage In doc.Pages
                l.Add(CInt(Math.Round(pg.Width.Point)))
            Next
        End Using
        Return l
    End Function

    ' A new folder (NEWFOLDER, as the new-folder dialog writes it) in the first cabinet; returns its id.
    Private Shared Function NewFolder() As String
        Dim dvRoot As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In objMain.trvExplorer.Nodes
            If CStr(n.Tag) = "DV" Then dvRoot = n
        Next
        Dim cabinet As DevExpress.XtraTreeList.Nodes.TreeListNode = dvRoot.Nodes(0)
        Dim folderId As String = GetMaxNo("", "", "FD", 10)
        Dim names As New ArrayList From {"PRF", "SEC", "INTID", "UID", "FID", "FHEAD", "FNAME", "FDELFLG", "FDESC"}
        Dim values As New ArrayList From {"1", "1", "1", strUserId, folderId, CStr(cabinet("Path")), "Pdf " & folderId, "0", ""}
        objDB.storeProcedureNonQuery("NEWFOLDER", names, values)
        ' The folder's profile, as the new-folder dialog assigns one.
        AppDocumentsTests.Scalar("insert into FOLDERPROFILE (FOLDERID, PROFILEID, DEFAULTPROFILE) select first 1 @p0, PROFILEID, 'Y' from PROFILE order by PROFILEID", folderId)
        Return folderId
    End Function

    ' The try's file: a row of CONTAINER (NEWFILE, as the import writes it) and its store file.
    Private Shared Function NewPdfInFolder(ByVal folderId As String, ByVal name As String, ByVal ParamArray pageWidths() As Integer) As String
        Dim fileId As String = GetMaxNo("", "", "FL", 10)
        Dim names As New ArrayList From {"FID", "FLID", "FNAME", "FDESC", "FSIZE", "UID", "VERNOTE", "THUMBNAIL", "NOTES", "LINKTO", "PAGECOUNT", "OCRFLAG"}
        Dim values As New ArrayList From {fileId, folderId, name, "", 1, strUserId, "", Nothing, Nothing, Nothing, pageWidths.Length, 0}
        objDB.storeProcedureNonQuery("NEWFILE", names, values)
        Dim store As String = strDocsPath & "\" & GetPath(fileId, "N").Split(">"c)(0) & ".pdf"
        System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(store.Replace("\", "/")))
        MakePdf(store.Replace("\", "/"), pageWidths)
        Return fileId
    End Function

    ' Shows the folder in the grid (tree node focused, FillTabPage) and focuses the file's row.
    Private Shared Sub FocusFileRow(ByVal folderId As String, ByVal fileId As String)
        Dim folderNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In objMain.trvExplorer.Nodes
            If CStr(n.Tag) = "DV" Then
                n.Nodes(0).Expanded = True
                objMain.RefreshTree(n.Nodes(0))
                For Each c As DevExpress.XtraTreeList.Nodes.TreeListNode In n.Nodes(0).Nodes
                    If CStr(c.Tag) = folderId Then folderNode = c
                Next
            End If
        Next
        Assert.NotNull(folderNode)
        EditHashTable(folderId, True)
        objMain.trvExplorer.SetFocusedNode(folderNode)
        objMain.FillTabPage()
        Application.DoEvents()
        For intRow As Integer = 0 To objMain.gvActiveView.RowCount - 1
            If Convert.ToString(objMain.gvActiveView.GetRowCellValue(intRow, "ID")) = fileId Then
                objMain.gvActiveView.FocusedRowHandle = intRow
                objMain.gvActiveView.ClearSelection()
                objMain.gvActiveView.SelectRow(intRow)
            End If
        Next
        Assert.Equal(fileId, CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "ID")))
        blnClickOnGrid = True
    End Sub

    Private Shared Sub RemoveTryData(ByVal folderId As String)
        Dim dir As String = (strDocsPath & "\" & GetPath(folderId, "N").Split(">"c)(0)).Replace("\", "/")
        If GetPath(folderId, "N").StartsWith("FD") AndAlso System.IO.Directory.Exists(dir) Then System.IO.Directory.Delete(dir, True)
        Using con As New FbConnection(connectionString)
            con.Open()
            For Each sql As String In {"delete from FILEVERSION where exists (select 1 from CONTAINER c where c.FOLDERID = @p and FILEVERSION.FILEID starting with c.FILEID)",
                                       "delete from AUDITEVENT where exists (select 1 from CONTAINER c where c.FOLDERID = @p and AUDITEVENT.FILEID starting with c.FILEID)",
                                       "delete from AUDITTRAIL where FOLDERID = @p or FILEID = @p",
                                       "delete from FILEPROFILE where exists (select 1 from CONTAINER c where c.FOLDERID = @p and FILEPROFILE.FILEID = c.FILEID)",
                                       "delete from CONTAINER where FOLDERID = @p",
                                       "delete from FOLDERPROFILE where FOLDERID = @p",
                                       "delete from FOLDERSTRUCTURE where FOLDERID = @p"}
                Try
                    Using cmd As New FbCommand(sql, con)
                        cmd.Parameters.AddWithValue("@p", folderId)
                        cmd.ExecuteNonQuery()
                    End Using
                Catch
                End Try
            Next
        End Using
    End Sub

    ' The two PDF-editing tries: a temporary checkout folder as CheckoutPath, a new folder whose three-page
    ' PDF (pages 301-303) is focused in the grid, and another PDF (401, 402) in the checkout folder;
    ' body gets the folder, the file id and the other PDF, and all of it is taken back after.
    Private Shared Sub WithFocusedPdf(ByVal name As String, ByVal body As Action(Of String, String, String))
        AppDocumentsTests.Start()
        WithCheckoutFolder(Sub(checkoutDir)
                               Dim folderId As String = Nothing
                               Try
                                   folderId = NewFolder()
                                   Dim fileId As String = NewPdfInFolder(folderId, name, 301, 302, 303)
                                   Dim other As String = System.IO.Path.Combine(checkoutDir, "other.pdf")
                                   MakePdf(other, 401, 402)
                                   FocusFileRow(folderId, fileId)
                                   body(folderId, fileId, other)
                               Finally
                                   If folderId IsNot Nothing Then RemoveTryData(folderId)
                               End Try
                           End Sub)
    End Sub

    ' A temporary folder as CheckoutPath while body runs (body gets the folder); the setting is put back
    ' and the folder deleted after.
    Friend Shared Sub WithCheckoutFolder(ByVal body As Action(Of String))
        Dim checkoutDir As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "co" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Dim oldCheckout As String = getXml("CheckoutPath")
        Try
            System.IO.Directory.CreateDirectory(checkoutDir)
            editXml("CheckoutPath", checkoutDir & "\")
            body(checkoutDir)
        Finally
            editXml("CheckoutPath", oldCheckout)
            If System.IO.Directory.Exists(checkoutDir) Then System.IO.Directory.Delete(checkoutDir, True)
        End Try
    End Sub

    ' The merge dialog: the other PDF (two pages) as the vault picker hands it on, all pages, at the
    ' position of radgrpPos index position.
    Private Shared Sub AnswerMerge(ByVal ans As Answerer, ByVal other As String, ByVal position As Integer)
        ans.Add(Function(f) TypeOf f Is frmPdfMerge,
                Sub(f)
                    Dim m As frmPdfMerge = DirectCast(f, frmPdfMerge)
                    m.strfladrs = other
                    SetField(m, "p", 2)
                    m.btnfilename.Text = "Accounts Payable\other.pdf"
                    m.RdgPgRng.SelectedIndex = 0
                    m.radgrpPos.SelectedIndex = position
                    m.btnOk.PerformClick()
                End Sub)
    End Sub

    ' The check-in dialog: a new version, nothing kept checked out.
    Private Shared Sub AnswerCheckInAsNewVersion(ByVal ans As Answerer)
        ans.Add(Function(f) TypeOf f Is frmCheckin_new,
                Sub(f)
                    Dim c As frmCheckin_new = DirectCast(f, frmCheckin_new)
                    c.chkNewVersion.Checked = True
                    c.chkCheckout.Checked = False
                    c.btnOk.PerformClick()
                End Sub)
    End Sub

    ' The grid's "Edit PDF" opens the checked-out copy in frmPdfEditor; another PDF is merged
    ' at the end, the current page deleted, a page moved, the last page split off into a new file of
    ' the folder, and "Check in" stores a new version (FILEVERSION row, CONTAINER page count, the
    ' store file) whose pages are the edited ones.
    <Fact>
    Public Sub EditedPdfIsCheckedInAsANewVersion()
        WithFocusedPdf("try.pdf",
            Sub(folderId, fileId, other)
                Dim versionsBefore As Integer = CInt(AppDocumentsTests.Scalar("select count(*) from FILEVERSION where FILEID starting with @p0", fileId))
                Dim splitAt As New Queue(Of Integer)({1, 4})

                Using ans As New Answerer()
                    ' The editor: merge, delete the current page, move a page, check in.
                    ans.Add(Function(f) TypeOf f Is frmPdfEditor,
                            Sub(f)
                                Dim ed As frmPdfEditor = DirectCast(f, frmPdfEditor)
                                Assert.Equal(3, ed.AxVSPDFEdit1.pageCount)
                                Invoke(ed, "btnMerge_ItemClick", Nothing, Nothing)
                                Assert.Equal(5, ed.AxVSPDFEdit1.pageCount)
                                ed.AxVSPDFEdit1.CurrentPage = 2
                                Invoke(ed, "btndeletepg_ItemClick", Nothing, Nothing)
                                Assert.Equal(4, ed.AxVSPDFEdit1.pageCount)
                                Invoke(ed, "btnreorder_ItemClick", Nothing, Nothing)
                                ' A split at page 1 would move every page: it is refused and all four stay.
                                Invoke(ed, "btnSpltfl_ItemClick", Nothing, Nothing)
                                Assert.Equal(4, ed.AxVSPDFEdit1.pageCount)
                                Invoke(ed, "btnSpltfl_ItemClick", Nothing, Nothing)
                                Assert.Equal(3, ed.AxVSPDFEdit1.pageCount)
                                Invoke(ed, "tbtnCheckin_Click", Nothing, Nothing)
                            End Sub)
                    ' The merge dialog: the other PDF as the vault picker hands it on, all pages, at the end.
                    AnswerMerge(ans, other, 2)
                    ans.Add(Function(f) TypeOf f Is frmPdfDelete,
                            Sub(f)
                                Dim d As frmPdfDelete = DirectCast(f, frmPdfDelete)
                                d.rdgrpDelete.SelectedIndex = 0
                                d.btnOk.PerformClick()
                            End Sub)
                    ' Moves the first page to the last place.
                    ans.Add(Function(f) TypeOf f Is frmPdfReorder,
                            Sub(f)
                                Dim r As frmPdfReorder = DirectCast(f, frmPdfReorder)
                                r.spnFrom.EditValue = 1
                                r.spnto.EditValue = 4
                                r.btnok.PerformClick()
                            End Sub)
                    ' Split at page 1, then at page 4 into "part.pdf" of the same folder, as the vault picker names it.
                    ans.Add(Function(f) TypeOf f Is frmPdfExtract,
                            Sub(f)
                                Dim x As frmPdfExtract = DirectCast(f, frmPdfExtract)
                                x.rdgSplt.SelectedIndex = 1
                                x.spnSplit.EditValue = splitAt.Dequeue()
                                x.txtFileName.Text = "part"
                                x.btnsave.Text = "Accounts Payable\Pdf " & folderId
                                x.strfldrnm = GetPath(folderId, "N").Split(">"c)(0)
                                x.btnOk.PerformClick()
                            End Sub)
                    ans.Add(Function(f) TypeOf f Is frmAddFileFolder,
                            Sub(f) DirectCast(f, frmAddFileFolder).cmdImport.PerformClick())
                    AnswerCheckInAsNewVersion(ans)
                    ' The questions (delete the page? ...) are answered Yes.
                    ans.Add(Function(f) f.GetType().Name = "MessageBoxForm", Sub(f) f.DialogResult = DialogResult.Yes)
                    Invoke(objMain, "popEditpdfgrid_ItemClick", Nothing, Nothing)
                    Assert.Empty(ans.Errors)
                End Using

                Assert.Equal(versionsBefore + 1, CInt(AppDocumentsTests.Scalar("select count(*) from FILEVERSION where FILEID starting with @p0", fileId)))
                Assert.Equal(3, CInt(AppDocumentsTests.Scalar("select PAGECOUNT from CONTAINER where FILEID = @p0", fileId)))
                Dim store As String = (strDocsPath & "\" & GetPath(fileId, "N").Split(">"c)(0) & ".pdf").Replace("\", "/")
                ' Pages 301, 303, 401, 402 after the delete; page 1 (301) moved to the end, then split off.
                Assert.Equal(New List(Of Integer) From {303, 401, 402}, Widths(store))
                Dim partId As String = Convert.ToString(AppDocumentsTests.Scalar("select first 1 FILEID from CONTAINER where FOLDERID = @p0 and FILENAME = 'part.pdf'", folderId))
                Assert.NotEqual("", partId)
                Assert.Equal(New List(Of Integer) From {301}, Widths((strDocsPath & "\" & GetPath(partId, "N").Split(">"c)(0) & ".pdf").Replace("\", "/")))
                ' The old version stays in the store as <file id><version> (FILEVERSION.FILEID), three pages.
                Dim verId As String = CStr(AppDocumentsTests.Scalar("select first 1 FILEID from FILEVERSION where FILEID starting with @p0 order by VERSION desc", fileId))
                Assert.Equal(New List(Of Integer) From {301, 302, 303}, Widths(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(store), verId & ".pdf")))
                Assert.Equal("0", CStr(AppDocumentsTests.Scalar("select CHECKOUTFLG from CONTAINER where FILEID = @p0", fileId)))
            End Sub)
    End Sub
    ' From the grid's menu: "Append PDF" puts the pages of another PDF after the last page of the
    ' focused file in the main window's PDF control and checks it in as a new version.
    <Fact>
    Public Sub AppendFromTheGridMenuMakesANewVersion()
        WithFocusedPdf("grid.pdf",
            Sub(folderId, fileId, other)
                Using ans As New Answerer()
                    AnswerMerge(ans, other, 1)
                    AnswerCheckInAsNewVersion(ans)
                    ans.Add(Function(f) f.GetType().Name = "MessageBoxForm", Sub(f) f.DialogResult = DialogResult.Yes)
                    Invoke(objMain, "popmnuApndPdf_ItemClick", Nothing, Nothing)
                    Assert.Empty(ans.Errors)
                End Using
                Assert.Equal(1, CInt(AppDocumentsTests.Scalar("select count(*) from FILEVERSION where FILEID starting with @p0", fileId)))
                Assert.Equal(5, CInt(AppDocumentsTests.Scalar("select PAGECOUNT from CONTAINER where FILEID = @p0", fileId)))
                Dim store As String = (strDocsPath & "\" & GetPath(fileId, "N").Split(">"c)(0) & ".pdf").Replace("\", "/")
                Assert.Equal(New List(Of Integer) From {301, 302, 303, 401, 402}, Widths(store))

                Dim split As Action(Of Integer, Integer, String) =
                    Sub(mode, page, part)
                        FocusFileRow(folderId, fileId)
                        Using ans As New Answerer()
                            ans.Add(Function(f) TypeOf f Is frmPdfExtract,
                                    Sub(f)
                                        Dim x As frmPdfExtract = DirectCast(f, frmPdfExtract)
                                        x.rdgSplt.SelectedIndex = mode
                                        x.rgppgrng.SelectedIndex = 0
                                        x.spnSplit.EditValue = page
                                        x.txtFileName.Text = part
                                        x.btnsave.Text = "Accounts Payable\Pdf " & folderId
                                        x.strfldrnm = GetPath(folderId, "N").Split(">"c)(0)
                                        x.btnOk.PerformClick()
                                    End Sub)
                            ans.Add(Function(f) TypeOf f Is frmAddFileFolder,
                                    Sub(f) DirectCast(f, frmAddFileFolder).cmdImport.PerformClick())
                            AnswerCheckInAsNewVersion(ans)
                            ans.Add(Function(f) f.GetType().Name = "MessageBoxForm", Sub(f) f.DialogResult = DialogResult.Yes)
                            Invoke(objMain, "popmnuSplitPdf_ItemClick", Nothing, Nothing)
                            Assert.Empty(ans.Errors)
                        End Using
                        Assert.Equal("0", CStr(AppDocumentsTests.Scalar("select CHECKOUTFLG from CONTAINER where FILEID = @p0", fileId)))
                    End Sub
                ' "Split" at page 4: pages 4-5 become a new file of the folder, pages 1-3 stay.
                split(1, 4, "part")
                Assert.Equal(New List(Of Integer) From {301, 302, 303}, Widths(store))
                Dim partId As String = CStr(AppDocumentsTests.Scalar("select FILEID from CONTAINER where FOLDERID = @p0 and FILENAME = 'part.pdf'", folderId))
                Assert.Equal(New List(Of Integer) From {401, 402}, Widths((strDocsPath & "\" & GetPath(partId, "N").Split(">"c)(0) & ".pdf").Replace("\", "/")))
                ' "Split" at page 1 would leave the file without pages: it is refused, and the file is
                ' not left checked out.
                split(1, 1, "whole")
                Assert.Equal(New List(Of Integer) From {301, 302, 303}, Widths(store))
                ' "Extract" of page 1: a new file of the folder, the file unchanged and not left checked out.
                split(0, 0, "first")
                Assert.Equal(New List(Of Integer) From {301, 302, 303}, Widths(store))
                partId = CStr(AppDocumentsTests.Scalar("select FILEID from CONTAINER where FOLDERID = @p0 and FILENAME = 'first.pdf'", folderId))
                Assert.Equal(New List(Of Integer) From {301}, Widths((strDocsPath & "\" & GetPath(partId, "N").Split(">"c)(0) & ".pdf").Replace("\", "/")))
            End Sub)
    End Sub

    ' Document > Add Blank Page (A5) after the current page 2 makes the new page A5 and current;
    ' Append or Merge "after current page" puts the other PDF's pages after it; Save writes that order.
    <Fact>
    Public Sub BlankPageAndMergedPagesGoWhereChosen()
        WithFocusedPdf("sizes.pdf",
            Sub(folderId, fileId, other)
                Dim saved As String = Nothing
                Using ans As New Answerer()
                    ans.Add(Function(f) TypeOf f Is frmPdfEditor,
                            Sub(f)
                                Dim ed As frmPdfEditor = DirectCast(f, frmPdfEditor)
                                Try
                                    ed.AxVSPDFEdit1.CurrentPage = 2
                                    Invoke(ed, "btnAddPg_ItemClick", Nothing, Nothing)
                                    Assert.Equal(3, ed.AxVSPDFEdit1.CurrentPage)
                                    Invoke(ed, "btnMerge_ItemClick", Nothing, Nothing)
                                    Invoke(ed, "btnsave_ItemClick", Nothing, Nothing)
                                    saved = CStr(Field(ed, "strfladrs")).Replace("\", "/")
                                Finally
                                    ed.Close()
                                End Try
                            End Sub)
                    ans.Add(Function(f) TypeOf f Is frmPdfPageSize,
                            Sub(f)
                                Dim ps As frmPdfPageSize = DirectCast(f, frmPdfPageSize)
                                ps.grpPagesize.SelectedIndex = 0
                                ps.cmbpapersize.SelectedIndex = 6
                                ps.btnOk.PerformClick()
                            End Sub)
                    AnswerMerge(ans, other, 0)
                    ' A question (save the changes?) is answered No.
                    ans.Add(Function(f) f.GetType().Name = "MessageBoxForm", Sub(f) f.DialogResult = DialogResult.No)
                    Invoke(objMain, "popEditpdfgrid_ItemClick", Nothing, Nothing)
                    Assert.Empty(ans.Errors)
                End Using
                Assert.Equal(New List(Of Integer) From {301, 302, 420, 401, 402, 303}, Widths(saved))
                Using doc As PdfDocument = PdfReader.Open(saved, PdfDocumentOpenMode.Import)
                    Assert.Equal(595, CInt(Math.Round(doc.Pages(2).Height.Point)))
                End Using
            End Sub)
    End Sub

    ' Passwords: a protected PDF opens with its password; a protected vault PDF is picked in
    ' Append or Merge, its password asked by the editor, its pages put before the first page; the saved
    ' file still needs the password it was opened with.
    <Fact>
    Public Sub ProtectedPdfIsMergedAndSavedWithItsPassword()
        WithFocusedPdf("locked.pdf",
            Sub(folderId, fileId, other)
                Lock(StoreFile(fileId), "open1")
                Dim lockedId As String = NewPdfInFolder(folderId, "vault.pdf", 501, 502)
                Lock(StoreFile(lockedId), "open2")
                Dim passwords As New Queue(Of String)({"open1", "open2"})
                Dim saved As String = Nothing, pickedPages As String = Nothing
                Using ans As New Answerer()
                    ans.Add(Function(f) TypeOf f Is frmPdfPswd,
                            Sub(f)
                                Dim pw As frmPdfPswd = DirectCast(f, frmPdfPswd)
                                pw.Textbox1.Text = passwords.Dequeue()
                                pw.btnok.PerformClick()
                            End Sub)
                    ' Once its Load has opened the file (Load asks for the password).
                    ans.Add(Function(f) TypeOf f Is frmPdfEditor AndAlso DirectCast(f, frmPdfEditor).AxVSPDFEdit1.pageCount > 0,
                            Sub(f)
                                Dim ed As frmPdfEditor = DirectCast(f, frmPdfEditor)
                                Try
                                    Assert.Equal(3, ed.AxVSPDFEdit1.pageCount)
                                    Invoke(ed, "btnMerge_ItemClick", Nothing, Nothing)
                                    Invoke(ed, "btnsave_ItemClick", Nothing, Nothing)
                                    saved = CStr(Field(ed, "strfladrs")).Replace("\", "/")
                                Finally
                                    ed.Close()
                                End Try
                            End Sub)
                    ' The vault picker hands on the protected file, as a user picks it.
                    ans.Add(Function(f) TypeOf f Is Openvault.frmOpenvault,
                            Sub(f)
                                Dim ov As Openvault.frmOpenvault = DirectCast(f, Openvault.frmOpenvault)
                                ov.arrIDPath.Clear()
                                ov.arrNamePath.Clear()
                                ov.arrIDPath.Add(GetPath(lockedId, "N").Split(">"c)(0))
                                ov.arrNamePath.Add("Accounts Payable\Pdf " & folderId & "\vault.pdf")
                                ov.DialogResult = DialogResult.OK
                            End Sub)
                    ans.Add(Function(f) TypeOf f Is frmPdfMerge,
                            Sub(f)
                                Dim m As frmPdfMerge = DirectCast(f, frmPdfMerge)
                                Invoke(m, "btnfilename_ButtonClick", Nothing, Nothing)
                                pickedPages = m.lblTlPgs.Text
                                m.RdgPgRng.SelectedIndex = 0
                                m.radgrpPos.SelectedIndex = 4
                                m.btnOk.PerformClick()
                                If m.Visible Then m.Close()
                            End Sub)
                    ans.Add(Function(f) f.GetType().Name = "MessageBoxForm", Sub(f) f.DialogResult = DialogResult.No)
                    Invoke(objMain, "popEditpdfgrid_ItemClick", Nothing, Nothing)
                    Assert.Empty(ans.Errors)
                End Using
                Assert.Equal("Total pages: 2", pickedPages)
                Assert.Empty(passwords)
                Assert.Throws(Of PdfReaderException)(Sub() Widths(saved))
                Assert.Equal(New List(Of Integer) From {501, 502, 301, 302, 303}, Widths(saved, "open1"))
            End Sub)
    End Sub

    ' In Append or Merge, a second vault pick whose PDF does not load leaves no file picked, so OK
    ' cannot hand on that file with the first pick's name and page count.
    <Fact>
    Public Sub MergePickThatDoesNotLoadLeavesNoFilePicked()
        WithFocusedPdf("first.pdf",
            Sub(folderId, fileId, other)
                Dim badId As String = NewPdfInFolder(folderId, "bad.pdf", 501)
                System.IO.File.WriteAllText(StoreFile(badId), "not a pdf")
                Dim picks As New Queue(Of String)({fileId, badId})
                Using ans As New Answerer(), m As New frmPdfMerge(True)
                    ans.Add(Function(f) TypeOf f Is Openvault.frmOpenvault,
                            Sub(f)
                                Dim ov As Openvault.frmOpenvault = DirectCast(f, Openvault.frmOpenvault)
                                Dim id As String = picks.Dequeue()
                                ov.arrIDPath.Clear()
                                ov.arrNamePath.Clear()
                                ov.arrIDPath.Add(GetPath(id, "N").Split(">"c)(0))
                                ov.arrNamePath.Add("Accounts Payable\Pdf " & folderId & "\" & id & ".pdf")
                                ov.DialogResult = DialogResult.OK
                            End Sub)
                    Invoke(m, "btnfilename_ButtonClick", Nothing, Nothing)
                    Assert.Equal("Total pages: 3", m.lblTlPgs.Text)
                    Invoke(m, "btnfilename_ButtonClick", Nothing, Nothing)
                    Assert.Empty(ans.Errors)
                    Assert.Empty(picks)
                    Assert.Equal("", m.btnfilename.Text)
                    Assert.Equal("Total pages: ", m.lblTlPgs.Text)
                End Using
            End Sub)
    End Sub

    ' A PDF whose owner password is another than its user password, opened with the user password,
    ' takes a rotation and a page deletion, and Check In stores them as a new version that still needs
    ' the user password.
    <Fact>
    Public Sub PdfOpenedWithItsUserPasswordIsCheckedInChanged()
        WithFocusedPdf("owned.pdf",
            Sub(folderId, fileId, other)
                Lock(StoreFile(fileId), "open3", "boss3")
                Using ans As New Answerer()
                    ans.Add(Function(f) TypeOf f Is frmPdfPswd,
                            Sub(f)
                                DirectCast(f, frmPdfPswd).Textbox1.Text = "open3"
                                DirectCast(f, frmPdfPswd).btnok.PerformClick()
                            End Sub)
                    ans.Add(Function(f) TypeOf f Is frmPdfEditor AndAlso DirectCast(f, frmPdfEditor).AxVSPDFEdit1.pageCount > 0,
                            Sub(f)
                                Dim ed As frmPdfEditor = DirectCast(f, frmPdfEditor)
                                Invoke(ed, "btnrotateright_ItemClick", Nothing, Nothing)
                                ed.AxVSPDFEdit1.CurrentPage = 2
                                Invoke(ed, "btndeletepg_ItemClick", Nothing, Nothing)
                                Invoke(ed, "tbtnCheckin_Click", Nothing, Nothing)
                                If ed.Visible Then ed.Close()
                            End Sub)
                    ans.Add(Function(f) TypeOf f Is frmPdfDelete,
                            Sub(f)
                                DirectCast(f, frmPdfDelete).rdgrpDelete.SelectedIndex = 0
                                DirectCast(f, frmPdfDelete).btnOk.PerformClick()
                            End Sub)
                    AnswerCheckInAsNewVersion(ans)
                    ans.Add(Function(f) f.GetType().Name = "MessageBoxForm", Sub(f) f.DialogResult = DialogResult.Yes)
                    Invoke(objMain, "popEditpdfgrid_ItemClick", Nothing, Nothing)
                    Assert.Empty(ans.Errors)
                End Using
                Assert.Equal(1, CInt(AppDocumentsTests.Scalar("select count(*) from FILEVERSION where FILEID starting with @p0", fileId)))
                Assert.Throws(Of PdfReaderException)(Sub() Widths(StoreFile(fileId)))
                Assert.Equal(New List(Of Integer) From {301, 303}, Widths(StoreFile(fileId), "open3"))
                Using doc As PdfDocument = PdfReader.Open(StoreFile(fileId), "open3", PdfDocumentOpenMode.Import)
                    Assert.Equal(90, doc.Pages(0).Rotate)
                End Using
            End Sub)
    End Sub

    ' Edit > Find goes down the pages to each place of the text and says so when there is no
    ' further one; Stamp > Static > Approved and a click on the page put the stamp into the saved file.
    <Fact>
    Public Sub FindGoesToTheTextAndAStampIsSaved()
        WithFocusedPdf("text.pdf",
            Sub(folderId, fileId, other)
                MakeTextPdf(StoreFile(fileId), {301, 302, 303}, {"alpha", "beta gamma", "Beta"})
                Dim messages As New List(Of String)
                Dim saved As String = Nothing
                Using ans As New Answerer()
                    ans.Add(Function(f) TypeOf f Is frmPdfEditor,
                            Sub(f)
                                Dim ed As frmPdfEditor = DirectCast(f, frmPdfEditor)
                                Try
                                    Invoke(ed, "btnSearch_ItemClick", Nothing, Nothing)
                                    Dim find As frmpdfFind = DirectCast(Field(ed, "objFrmFind"), frmpdfFind)
                                    find.mruFind.EditValue = "beta"
                                    find.rgrpDirection.SelectedIndex = 1
                                    find.btnSearch.PerformClick()
                                    Assert.Equal(2, ed.AxVSPDFEdit1.CurrentPage)
                                    find.btnSearch.PerformClick()
                                    Assert.Equal(3, ed.AxVSPDFEdit1.CurrentPage)
                                    find.btnSearch.PerformClick()
                                    Assert.Equal(New List(Of String) From {Message("A206")}, messages)
                                    ' Matching case, "Beta" of page 3 is passed over.
                                    find.chkCase.Checked = True
                                    ed.AxVSPDFEdit1.CurrentPage = 1
                                    find.btnSearch.PerformClick()
                                    Assert.Equal(2, ed.AxVSPDFEdit1.CurrentPage)
                                    find.btnSearch.PerformClick()
                                    Assert.Equal(2, ed.AxVSPDFEdit1.CurrentPage)
                                    Assert.Equal(2, messages.Count)
                                    find.Close()
                                    ' The stamp goes where the page is clicked.
                                    ed.AxVSPDFEdit1.CurrentPage = 1
                                    Invoke(ed, "btnstampaprvd_ItemClick", Nothing, Nothing)
                                    ed.AxVSPDFEdit1.Refresh()
                                    Invoke(ed.AxVSPDFEdit1, "OnClick", New MouseEventArgs(MouseButtons.Left, 1, ed.AxVSPDFEdit1.Width \ 2, 40, 0))
                                    Invoke(ed, "btnsave_ItemClick", Nothing, Nothing)
                                    saved = CStr(Field(ed, "strfladrs")).Replace("\", "/")
                                Finally
                                    ed.Close()
                                End Try
                            End Sub)
                    ans.Add(Function(f) f.GetType().Name = "MessageBoxForm",
                            Sub(f)
                                messages.Add(CStr(Field(f, "msgbox_text")))
                                f.DialogResult = DialogResult.OK
                            End Sub)
                    Invoke(objMain, "popEditpdfgrid_ItemClick", Nothing, Nothing)
                    Assert.Empty(ans.Errors)
                End Using
                Using doc As PdfDocument = PdfReader.Open(saved, PdfDocumentOpenMode.Import)
                    Dim annots As PdfArray = doc.Pages(0).Elements.GetArray("/Annots")
                    Assert.Equal(1, annots.Elements.Count)
                    Dim stamp As PdfDictionary = DirectCast(DirectCast(annots.Elements(0), PdfSharp.Pdf.Advanced.PdfReference).Value, PdfDictionary)
                    Assert.Equal("/Stamp", stamp.Elements.GetName("/Subtype"))
                    Assert.Equal("/Approved", stamp.Elements.GetName("/Name"))
                    Assert.Equal("Approved", stamp.Elements.GetString("/Contents"))
                    Assert.Null(doc.Pages(1).Elements.GetArray("/Annots"))
                End Using
            End Sub)
    End Sub

    ' "Scan documents" on a folder of the tree opens frmScanner for it; the stand-in device yields a page,
    ' and Save files it as a new PDF in that folder (CONTAINER row with the OCR flag, store file).
    <Fact>
    Public Sub ScannedPageBecomesANewFileInTheChosenFolder()
        AppDocumentsTests.Start()
        Dim folderId As String = Nothing
        Try
            folderId = NewFolder()
            Dim seedId As String = NewPdfInFolder(folderId, "seed.pdf", 300)
            FocusFileRow(folderId, seedId)
            blnClickOnGrid = False
            Dim name As String = "scan" & folderId
            Using ans As New Answerer()
                ' Once its Load has run (Load lets messages through while it fills the form).
                ans.Add(Function(f) TypeOf f Is frmScanner AndAlso DirectCast(f, frmScanner).cmdSaveTo.Text <> "",
                        Sub(f)
                            Dim sc As frmScanner = DirectCast(f, frmScanner)
                            sc.txtflname.Text = name
                            sc.chkOCR.Checked = True
                            Invoke(sc, "cmdScan_Click", Nothing, EventArgs.Empty)
                            Invoke(sc, "cmdSave_Click", Nothing, EventArgs.Empty)
                            sc.Close()
                        End Sub)
                ' "Scan another page?" is answered No, as a user ends the scan.
                ans.Add(Function(f) f.GetType().Name = "MessageBoxForm", Sub(f) f.DialogResult = If(CStr(Field(f, "msgbox_text")) = Message("A39"), DialogResult.No, DialogResult.Yes))
                Invoke(objMain, "popScanDocsGrid_ItemClick", Nothing, Nothing)
                Assert.Empty(ans.Errors)
            End Using
            Dim fileId As String = Convert.ToString(AppDocumentsTests.Scalar("select first 1 FILEID from CONTAINER where FOLDERID = @p0 and FILENAME starting with @p1", folderId, name))
            Assert.NotEqual("", fileId)
            Assert.Equal(1, CInt(AppDocumentsTests.Scalar("select OCR_FLAG from CONTAINER where FILEID = @p0", fileId)))
            ' The scanned PDF gets its thumbnail (the page painted through its device context handle).
            Assert.False(IsDBNull(AppDocumentsTests.Scalar("select THUMBNAIL from CONTAINER where FILEID = @p0", fileId)))
            Dim store As String = (strDocsPath & "\" & GetPath(fileId, "N").Split(">"c)(0) & System.IO.Path.GetExtension(CStr(AppDocumentsTests.Scalar("select FILENAME from CONTAINER where FILEID = @p0", fileId)))).Replace("\", "/")
            Assert.True(System.IO.File.Exists(store), store)
        Finally
            If folderId IsNot Nothing Then RemoveTryData(folderId)
        End Try
    End Sub

    ' The preview of a stored PDF (the store path the grid's open hands to frmPreviewPdf) opens
    ' on its first page and counts the pages of the file.
    <Fact>
    Public Sub PreviewOpensOnTheStoredPdf()
        AppDocumentsTests.Start()
        Dim folderId As String = Nothing
        Try
            folderId = NewFolder()
            Dim fileId As String = NewPdfInFolder(folderId, "seen.pdf", 310, 320, 330)
            FocusFileRow(folderId, fileId)
            Dim arrStr() As String = GetPath(fileId, "N").Split(">"c)
            Using prev As New frmPreviewPdf(strDocsPath & "\" & arrStr(0) & System.IO.Path.GetExtension(arrStr(1)), 0, False)
                prev.Show()
                Application.DoEvents()
                Assert.True(prev.Visible)
                Assert.Equal(3, CInt(Field(prev, "ipgcnt")))
                Assert.True(prev.AxVSPDFEditViewer.Visible)
                Assert.Equal(1, prev.AxVSPDFEditViewer.CurrentPage)
                Assert.Equal("Page: 1 of 3", prev.tbstNoOfPage.Caption)
                prev.Close()
            End Using
        Finally
            If folderId IsNot Nothing Then RemoveTryData(folderId)
        End Try
    End Sub

    ' Print of a TIFF whose pages differ in shape (black, 200 x 100 and 100 x 200 pixels): each
    ' printed page keeps its own page's shape, so the second is drawn taller than wide.
    <Fact>
    Public Sub PrintedTiffPagesKeepTheirOwnShape()
        AppDocumentsTests.Start()
        Dim file As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "shapes" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".tif")
        Try
            EZTwain.BeginMultipageFile(file)
            For Each sz As Size In {New Size(200, 100), New Size(100, 200)}
                Using b As New Bitmap(sz.Width, sz.Height)
                    Using g As Graphics = Graphics.FromImage(b)
                        g.Clear(Color.Black)
                    End Using
                    b.Save(file & ".png", Imaging.ImageFormat.Png)
                End Using
                Dim h As IntPtr = EZTwain.DIB_LoadFromFilename(file & ".png")
                EZTwain.DibWritePage(h)
                EZTwain.DIB_Free(h)
            Next
            EZTwain.EndMultipageFile()
            Using prev As New frmPreviewPdf(file, 0, True)
                prev.Show()
                Application.DoEvents()
                AppDocumentsTests.Answering(Sub() AppDocumentsTests.Handler(prev, "tbtnprint_ItemClick"), DialogResult.Cancel)
                Dim pc As New Printing.PreviewPrintController
                Using doc As Printing.PrintDocument = prev.PrintingSystem1.CreatePrintDocument()
                    doc.PrintController = pc
                    doc.Print()
                End Using
                Dim pages() As Printing.PreviewPageInfo = pc.GetPreviewPageInfo()
                Assert.Equal(2, pages.Length)
                ' The ink of the second page: its black picture's bounds.
                Using pg As New Bitmap(pages(1).Image)
                    Dim ink As New List(Of Point)
                    For x As Integer = 0 To pg.Width - 1 Step 2
                        For y As Integer = 0 To pg.Height - 1 Step 2
                            If pg.GetPixel(x, y).GetBrightness() < 0.2 AndAlso pg.GetPixel(x, y).A > 0 Then ink.Add(New Point(x, y))
                        Next
                    Next
                    Assert.NotEmpty(ink)
                    Assert.True(ink.Max(Function(p) p.Y) - ink.Min(Function(p) p.Y) > ink.Max(Function(p) p.X) - ink.Min(Function(p) p.X))
                End Using
                prev.PrintingSystem1.PreviewFormEx.Close()
                prev.Close()
            End Using
        Finally
            System.IO.File.Delete(file)
            System.IO.File.Delete(file & ".png")
        End Try
    End Sub

    ' Zoom In on a TIFF page turned with Rotate draws the turned page afresh and lets go of what it
    ' made for it (the turned copy and its bitmap handle): the image toolkit holds no more images
    ' after the click than before.
    <Fact>
    Public Sub ZoomOnATurnedTiffPageKeepsNoImages()
        AppDocumentsTests.Start()
        Dim file As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "turned" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".tif")
        Dim held As Func(Of Integer) = Function() {"dibs", "sections"}.Sum(Function(n) CInt(CallByName(GetType(EZTwain).GetField(n, Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing), "Count", CallType.Get)))
        Try
            Using b As New Bitmap(200, 100)
                b.Save(file & ".png", Imaging.ImageFormat.Png)
            End Using
            EZTwain.BeginMultipageFile(file)
            Dim h As IntPtr = EZTwain.DIB_LoadFromFilename(file & ".png")
            EZTwain.DibWritePage(h)
            EZTwain.DIB_Free(h)
            EZTwain.EndMultipageFile()
            Using prev As New frmPreviewPdf(file, 0, True)
                Dim seen As List(Of String) = AppDocumentsTests.Answering(Sub()
                                                                             prev.Show()
                                                                             Application.DoEvents()
                                                                             AppDocumentsTests.Handler(prev, "tbtnRotate_ItemClick")
                                                                         End Sub)
                Dim before As Integer = held()
                seen.AddRange(AppDocumentsTests.Answering(Sub() AppDocumentsTests.Handler(prev, "tbtnZoomIn_ItemClick")))
                Assert.Empty(seen)
                Assert.Equal(before, held())
                prev.Close()
            End Using
        Finally
            System.IO.File.Delete(file)
            System.IO.File.Delete(file & ".png")
        End Try
    End Sub
End Class
