Imports System.IO
Imports Xunit

Public Class CheckMelranexTests
    ' Run after printing to the PDF printer (handing the PDF to the client itself is followed):
    ' with no client running, the user is told to start it and the printed PDFs are cleared.
    <Fact>
    Public Sub NoClientRunningTellsTheUserAndClearsThePrintedPdfs()
        Dim pdfDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Melranex", "PDF")
        Directory.CreateDirectory(pdfDir)
        File.WriteAllText(Path.Combine(pdfDir, "printed.pdf"), "%PDF-1.4")
        Dim shown As String = Nothing
        Using closer As New Timer With {.Interval = 300}
            AddHandler closer.Tick,
                Sub()
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If frm.Text = CheckMelranex.MainModule.strDVTitle Then
                            shown = frm.Text
                            frm.Close()
                        End If
                    Next
                End Sub
            closer.Start()
            CheckMelranex.MainModule.main()
        End Using
        Assert.Equal("Melranex Professional", shown)
        Assert.Empty(Directory.GetFiles(pdfDir))
    End Sub
End Class
