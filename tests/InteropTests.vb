Imports System.IO
Imports Xunit
Imports VSPDFEditorX
Imports AxVSPDFEditorX

' The PDF page jobs of the client (frmPdfEditor, frmPdfDelete, frmPdfMerge, frmPdfReorder, the split
' dialog) as they call the editor control AxVSPDFEdit and the document class VSPDFDoc.
Public Class InteropTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "interop-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    ' A PDF whose pages have the given widths (in points), so page order can be read back.
    Private Function MakePdf(name As String, ParamArray widths As Integer()) As String
        Dim file As String = Path.Combine(dir, name)
        Dim d As New PdfSharp.Pdf.PdfDocument()
        For Each w As Integer In widths
            Dim p As PdfSharp.Pdf.PdfPage = d.AddPage()
            p.Width = PdfSharp.Drawing.XUnit.FromPoint(w)
            p.Height = PdfSharp.Drawing.XUnit.FromPoint(800)
        Next
        d.Save(file)
        Return file
    End Function

    Private Shared Function Widths(file As String) As String
        Dim doc As New VSPDFDoc
        doc.loadFromFile(file, "")
        Dim list As New List(Of String)
        For i As Integer = 1 To doc.getPageCount()
            Dim w, h As Double
            doc.getPageSize(i, w, h)
            list.Add(CInt(w).ToString())
        Next
        Return String.Join(",", list)
    End Function

    ' frmPdfEditor: open, delete the current page, save back; the saved file has one page less.
    <Fact>
    Public Sub DeletingAPageAndSavingLeavesTheOtherPages()
        Dim file As String = MakePdf("three.pdf", 301, 302, 303)
        Using editor As New AxVSPDFEdit()
            Dim pageChanges As Integer = 0
            AddHandler editor.OnPageChange, Sub(sender, e) pageChanges += 1
            Assert.Equal(0, editor.Load(file, ""))
            Assert.Equal(3, editor.pageCount)
            editor.CurrentPage = 2
            Assert.Equal(2, pageChanges)
            editor.deletePage(editor.CurrentPage)
            Assert.True(editor.Changed)
            Assert.True(editor.Save(file))
        End Using
        Dim doc As New VSPDFDoc
        doc.loadFromFile(file, "")
        Assert.Equal(2, doc.getPageCount())
        Assert.Equal("301,303", Widths(file))
    End Sub

    ' Merge (insert another PDF's pages at a place), reorder, and split (extract a range to a new file).
    <Fact>
    Public Sub MergeReorderAndExtractKeepPageOrder()
        Dim a As String = MakePdf("a.pdf", 301, 302, 303)
        Dim b As String = MakePdf("b.pdf", 401, 402)
        Dim part As String = Path.Combine(dir, "part.pdf")
        Using editor As New AxVSPDFEdit()
            editor.Load(a, "")
            editor.insertPagesFromPDF(b, "", "1-2", TxVSPDFInsertPagesPosition.VSPDFInsertPagesAfterStart)
            Assert.Equal(5, editor.pageCount)
            editor.movePage(5, 1)
            editor.extractPagesToFile(part, "2-3")
            editor.insertPagesFromPDF(b, "", "0-", TxVSPDFInsertPagesPosition.VSPDFInsertPagesAtEnd)
            editor.Save(a)
        End Using
        Assert.Equal("303,301,401,402,302,401,402", Widths(a))
        Assert.Equal("301,401", Widths(part))
    End Sub

    ' An encrypted PDF opens only with its password; a missing file is an error, not an exception.
    <Fact>
    Public Sub LoadReportsMissingFilesAndWrongPasswords()
        Dim file As String = MakePdf("secret.pdf", 301, 302)
        Dim d As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(file, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Modify)
        d.SecuritySettings.UserPassword = "pw"
        d.SecuritySettings.OwnerPassword = "owner"
        d.Save(file)
        Using editor As New AxVSPDFEdit()
            Assert.NotEqual(0, editor.Load(Path.Combine(dir, "none.pdf"), ""))
            Assert.False(editor.IsPasswordOK(file, "wrong"))
            Assert.True(editor.IsPasswordOK(file, "pw"))
            Assert.NotEqual(0, editor.Load(file, ""))
            Assert.Equal(0, editor.Load(file, "pw"))
            Assert.Equal(2, editor.pageCount)
        End Using
    End Sub
End Class
