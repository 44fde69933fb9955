Imports Xunit
Imports DranoLia
Imports DranoLia.MainModule
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO

' 002 App: scanning through the main window's toolbar Scan (tbtnScan_ItemClick) on a
' cabinet of its own, the scanner's own handlers and the files it stores. The scanner is EZTwain's
' device stand-in (plain pages of the paper size set). Needs the install step, Firebird, Xvfb and
' MONO_IOMAP=all.
<Collection("DVPro client")>
Public Class AppScanTests

    ' Opens the scanner on the cabinet's tree node as the toolbar does; prepare sets the form up,
    ' then Scan runs with "Scan another page?" answered Yes until pages are scanned, and Save stores.
    Private Shared Sub Scan(ByVal drawerId As String, ByVal pages As Integer, ByVal prepare As Action(Of frmScanner))
        objMain.trvExplorer.SetFocusedNode(AppDocumentsTests.TreeNode(drawerId))
        Dim asked As Integer = 0
        Using ans As New AppPdfTests.Answerer()
            ans.Add(Function(f) TypeOf f Is frmScanner AndAlso DirectCast(f, frmScanner).cmdSaveTo.Text <> "",
                    Sub(f)
                        Dim sc As frmScanner = DirectCast(f, frmScanner)
                        Try
                            prepare(sc)
                            AppDocumentsTests.Handler(sc, "cmdScan_Click")
                            AppDocumentsTests.Handler(sc, "cmdSave_Click")
                        Finally
                            sc.Close()
                        End Try
                    End Sub)
            ans.Add(Function(f) f.GetType().Name = "MessageBoxForm",
                    Sub(f)
                        asked += 1
                        f.DialogResult = If(asked < pages, DialogResult.Yes, DialogResult.No)
                    End Sub)
            AppDocumentsTests.Handler(objMain, "tbtnScan_ItemClick")
            Assert.Empty(ans.Errors)
        End Using
        Assert.Equal(pages, asked)
    End Sub

    ' The store copy of a file (<Docs>\<id path>.<ext>), as the client names it.
    Private Shared Function Stored(ByVal fileId As String) As String
        Dim name As String = CStr(AppDocumentsTests.Scalar("select FILENAME from CONTAINER where FILEID = @p0", fileId))
        Return (strDocsPath & "\" & GetPath(fileId, "N").Split(">"c)(0) & System.IO.Path.GetExtension(name)).Replace("\", "/")
    End Function

    ' A PDF this toolkit wrote (its producer) stored in the folder as bills.pdf: two pages told
    ' apart by their widths (301 and 302 points). Returns its file id.
    Private Shared Function VaultPdf(ByVal folderId As String) As String
        Dim fileId As String = GetMaxNo("", "", "FL", 10)
        objDB.storeProcedureNonQuery("NEWFILE", New ArrayList From {"FID", "FLID", "FNAME", "FDESC", "FSIZE", "UID", "VERNOTE", "THUMBNAIL", "NOTES", "LINKTO", "PAGECOUNT", "OCRFLAG"},
                                     New ArrayList From {fileId, folderId, "bills.pdf", "", 1, strUserId, "", Nothing, Nothing, Nothing, 2, 0})
        Dim store As String = Stored(fileId)
        System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(store))
        Using doc As New PdfDocument()
            For Each w As Integer In {301, 302}
                doc.AddPage().Width = PdfSharp.Drawing.XUnit.FromPoint(w)
                doc.Pages(doc.PageCount - 1).Height = PdfSharp.Drawing.XUnit.FromPoint(792)
            Next
            doc.Info.Elements.SetString("/Producer", "EZTwain Pro")
            doc.Save(store)
        End Using
        Return fileId
    End Function

    ' Answers the "..." picker of Append: opens the cabinet, picks bills.pdf and clicks OK; the
    ' names it listed go to listed.
    Private Shared Sub PickBills(ByVal ans As AppPdfTests.Answerer, ByVal cabName As String, ByVal listed As List(Of String))
        ans.Add(Function(f) TypeOf f Is OpenVault.frmOpenvault,
                Sub(f)
                    Dim lv As ListView = DirectCast(f.Controls.Find("lvdrfl", True)(0), ListView)
                    For Each it As ListViewItem In lv.Items : it.Selected = (it.Text = cabName) : Next
                    GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lv, New Object() {EventArgs.Empty})
                    For Each it As ListViewItem In lv.Items : listed.Add(it.Text) : it.Selected = (it.Text = "bills.pdf") : Next
                    GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.Controls.Find("btnOk", True)(0), New Object() {EventArgs.Empty})
                    If f.Visible Then f.Close()
                End Sub)
    End Sub

    Private Shared Function PageSizes(ByVal file As String) As List(Of String)
        Dim l As New List(Of String)
        Using doc As PdfDocument = PdfReader.Open(file, PdfDocumentOpenMode.Import)
            For Each pg As PdfPage In doc.Pages
                l.Add(CInt(pg.Width.Point) & "x" & CInt(pg.Height.Point))
            Next
        End Using
        Return l
    End Function

    ' Two pages scanned as TIFF are stored as one file of two letter-size frames, with the folder's
    ' default profile.
    <Fact>
    Public Sub TiffScanIsStoredAsOneMultipageFile()
        AppDocumentsTests.Start()
        Dim cab() As String = Nothing
        Try
            cab = AppDocumentsTests.NewCabinet("Scan tiff " & Guid.NewGuid().ToString("N").Substring(0, 8))
            Scan(cab(0), 2, Sub(sc)
                                sc.txtflname.Text = "tiffscan"
                                sc.cmbFileFormat.SelectedIndex = 1
                                sc.cmbPaperSize.SelectedItem = "Paper US Letter"
                            End Sub)
            Dim fileId As String = AppDocumentsTests.FileId(cab(1), "tiffscan.tif")
            Assert.NotNull(fileId)
            Dim profile As Object = AppDocumentsTests.Scalar("select PROFILEID from FOLDERPROFILE where FOLDERID = @p0 and DEFAULTPROFILE = 1", cab(1))
            Assert.NotNull(profile)
            Assert.Equal(profile, AppDocumentsTests.Scalar("select max(PROFILEID) from FILEPROFILE where FILEID = @p0", fileId))
            Using img As Drawing.Image = Drawing.Image.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(Stored(fileId))))
                Assert.Equal(2, img.GetFrameCount(Drawing.Imaging.FrameDimension.Page))
                Assert.Equal(8.5, Math.Round(img.Width / img.HorizontalResolution, 2))
                Assert.Equal(11.0, Math.Round(img.Height / img.VerticalResolution, 2))
            End Using
        Finally
            AppDocumentsTests.RemoveCabinet(If(cab Is Nothing, Nothing, cab(0)))
        End Try
    End Sub

    ' Pages scanned into a PDF on the paper size chosen are of that size: A4 is 595 x 842 points.
    ' The choice is kept in the settings, so it is put back.
    <Fact>
    Public Sub PdfScanHasPagesOfThePaperSizeChosen()
        AppDocumentsTests.Start()
        Dim cab() As String = Nothing
        Dim oldPaper As String = getXml("scanpapersize")
        Try
            cab = AppDocumentsTests.NewCabinet("Scan pdf " & Guid.NewGuid().ToString("N").Substring(0, 8))
            Scan(cab(0), 2, Sub(sc)
                                sc.txtflname.Text = "a4scan"
                                sc.cmbFileFormat.SelectedIndex = 2
                                sc.cmbPaperSize.SelectedItem = "Paper A4 Letter"
                            End Sub)
            Dim fileId As String = AppDocumentsTests.FileId(cab(1), "a4scan.pdf")
            Assert.NotNull(fileId)
            Assert.Equal({"595x842", "595x842"}, PageSizes(Stored(fileId)))
        Finally
            editXml("scanpapersize", oldPaper)
            AppDocumentsTests.RemoveCabinet(If(cab Is Nothing, Nothing, cab(0)))
        End Try
    End Sub

    ' "Append...": the "..." picker lists the cabinet's PDF, OK names it, and the scanned page is
    ' checked in after its two pages (told apart by their widths).
    <Fact>
    Public Sub AppendPickerChoosesTheFileAndTheScanIsAppended()
        AppDocumentsTests.Start()
        AppPdfTests.WithCheckoutFolder(Sub(checkoutDir)
                                       Dim cab() As String = Nothing
                                       Dim cabName As String = "Scan append " & Guid.NewGuid().ToString("N").Substring(0, 8)
                                       Dim listed As New List(Of String)
                                       Try
                                           cab = AppDocumentsTests.NewCabinet(cabName)
                                           Dim fileId As String = VaultPdf(cab(1))
                                           Using ans As New AppPdfTests.Answerer()
                                               PickBills(ans, cabName, listed)
                                               ' The check-in options (new version) are taken as they are.
                                               ans.Add(Function(f) TypeOf f Is frmCheckin_new, Sub(f) AppDocumentsTests.Handler(f, "btnOk_Click"))
                                               Scan(cab(0), 1, Sub(sc)
                                                                   sc.rdgnew_apndScan.SelectedIndex = 1
                                                                   AppDocumentsTests.Handler(sc, "cmdflname_ButtonClick")
                                                                   Assert.Equal("bills.pdf", sc.cmdflname.Text)
                                                                   sc.cmbPaperSize.SelectedItem = "Paper US Letter"
                                                               End Sub)
                                               Assert.Empty(ans.Errors)
                                           End Using
                                           Assert.Equal({"bills.pdf"}, listed)
                                           Assert.Equal({"301x792", "302x792", "612x792"}, PageSizes(Stored(fileId)))
                                       Finally
                                           AppDocumentsTests.RemoveCabinet(If(cab Is Nothing, Nothing, cab(0)))
                                       End Try
                                       End Sub)
    End Sub

    ' Append: the PDF the "..." picker names is checked out; Cancel after a scan gives it back, and
    ' so does Close after it is picked again.
    <Fact>
    Public Sub CancelOrCloseAfterAppendPickChecksTheFileBackIn()
        AppDocumentsTests.Start()
        AppPdfTests.WithCheckoutFolder(Sub(checkoutDir)
                                       Dim cab() As String = Nothing
                                       Dim cabName As String = "Scan undo " & Guid.NewGuid().ToString("N").Substring(0, 8)
                                       Dim flags As New List(Of String)
                                       Try
                                           cab = AppDocumentsTests.NewCabinet(cabName)
                                           Dim fileId As String = VaultPdf(cab(1))
                                           Dim flag As Func(Of String) = Function() CStr(AppDocumentsTests.Scalar("select CHECKOUTFLG from CONTAINER where FILEID = @p0", fileId))
                                           objMain.trvExplorer.SetFocusedNode(AppDocumentsTests.TreeNode(cab(0)))
                                           Using ans As New AppPdfTests.Answerer()
                                               PickBills(ans, cabName, New List(Of String))
                                               ' "Scan another page?": No.
                                               ans.Add(Function(f) f.GetType().Name = "MessageBoxForm", Sub(f) f.DialogResult = DialogResult.No)
                                               ans.Add(Function(f) TypeOf f Is frmScanner AndAlso DirectCast(f, frmScanner).cmdSaveTo.Text <> "",
                                                       Sub(f)
                                                           Dim sc As frmScanner = DirectCast(f, frmScanner)
                                                           Try
                                                               sc.rdgnew_apndScan.SelectedIndex = 1
                                                               AppDocumentsTests.Handler(sc, "cmdflname_ButtonClick")
                                                               flags.Add(flag())
                                                               AppDocumentsTests.Handler(sc, "cmdScan_Click")
                                                               AppDocumentsTests.Handler(sc, "cmdScan_Click")
                                                               flags.Add(flag())
                                                               sc.rdgnew_apndScan.SelectedIndex = 1
                                                               AppDocumentsTests.Handler(sc, "cmdflname_ButtonClick")
                                                               flags.Add(flag())
                                                               AppDocumentsTests.Handler(sc, "cmdClose_Click")
                                                               flags.Add(flag())
                                                           Finally
                                                               If sc.Visible Then sc.Close()
                                                           End Try
                                                       End Sub)
                                               AppDocumentsTests.Handler(objMain, "tbtnScan_ItemClick")
                                               Assert.Empty(ans.Errors)
                                           End Using
                                           Assert.Equal({"1", "0", "1", "0"}, flags)
                                       Finally
                                           ' Close marks the cabinet's tab for a refresh: the main window shows it once more while
                                           ' the cabinet is there (a later refresh of a removed cabinet's tab asks a question).
                                           objMain.FillTabPage()
                                           AppDocumentsTests.RemoveCabinet(If(cab Is Nothing, Nothing, cab(0)))
                                       End Try
                                       End Sub)
    End Sub

End Class
