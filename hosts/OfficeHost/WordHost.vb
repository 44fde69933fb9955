Imports Word = Microsoft.Office.Interop.Word

' Word loading TORRIVELWord07: a new document, the ribbon's buttons, then the client's replies:
' saved into the vault as checked out (SN: the add-in sends the check-in), checked out, viewed,
' checked in.
Module WordHost
    ''' <summary>
    ''' Runs one scripted session through Host's helpers. The add-in is started with the new
    ''' Word.Application, then LoadRibbon runs the ribbon's OnLoad, and only then is a document
    ''' added. After each step, State shows each button as its name followed by "+" (enabled) or "-"
    ''' (disabled). ClickAll presses only the buttons enabled at that moment, once before the save
    ''' and once after the DVSV reply. Each Reply delivers a pipe-separated text as WM_COPYDATA to
    ''' the add-in's clsRecieveIpc window. Plan.docx is written first so the DVCO, DVUC and DVVF
    ''' replies name an existing file.
    ''' </summary>
    Sub Run()
        Dim app As New Word.Application()
        Dim addIn As New TORRIVELWord07.ThisAddIn()
        StartAddIn(addIn, app)
        Dim ribbon As New TORRIVELWord07.RibbonCtrl()
        LoadRibbon(ribbon)
        Dim doc As Word.Document = app.Documents.Add()
        Console.WriteLine("new " & doc.Name & ": " & State(ribbon))
        ClickAll(ribbon)
        Dim dir As String = Folder("Word")
        doc.SaveAs(IO.Path.Combine(dir, "Report.docx"))
        Dim vault As String = IO.Path.Combine(dir, "Vault", "Report.docx")
        Reply(addIn.clsRecieveIpc, "DVSV|" & doc.FullName & "|" & vault & "|DV000001|1|SN")
        Console.WriteLine("saved as " & app.ActiveDocument.FullName & " " & IO.File.Exists(vault) & ": " & State(ribbon))
        ClickAll(ribbon)
        Reply(addIn.clsRecieveIpc, "DVCI|1|" & vault & "|SV")
        Console.WriteLine("checked in: " & State(ribbon))
        IO.File.WriteAllText(IO.Path.Combine(dir, "Plan.docx"), "plan")
        Reply(addIn.clsRecieveIpc, "DVCO|1|" & IO.Path.Combine(dir, "Plan.docx") & "|DV000002|0||NEW")
        Console.WriteLine("checked out " & app.ActiveDocument.Name & ", open " & app.Documents.Count & ": " & State(ribbon))
        Reply(addIn.clsRecieveIpc, "DVUC|1|" & IO.Path.Combine(dir, "Plan.docx"))
        Console.WriteLine("undo check-out: " & State(ribbon))
        Reply(addIn.clsRecieveIpc, "DVVF|1|" & IO.Path.Combine(dir, "Plan.docx") & "|DV000002|NEW")
        Console.WriteLine("viewing " & app.ActiveDocument.Name & ": " & State(ribbon))
        OfficeStandIn.VstoRuntime.Unload(addIn)
    End Sub
End Module
