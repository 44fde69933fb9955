Imports PowerPoint = Microsoft.Office.Interop.PowerPoint

' PowerPoint loading GARRINIX: a new presentation, the ribbon's buttons, then the client's replies:
' saved into the vault as checked out (SN: the add-in sends the check-in), checked out, viewed,
' checked in.
Module PowerPointHost
    ''' <summary>
    ''' Runs one scripted session in the same order as the other hosts, through Host's helpers.
    ''' StartAddIn gives the add-in the new PowerPoint.Application before LoadRibbon runs the
    ''' ribbon's OnLoad, and the presentation is added only afterwards. State prints each button's
    ''' name with "+" for enabled or "-" for disabled. ClickAll clicks only the buttons enabled at
    ''' that point: first on the new presentation, then again after the DVSV reply. Every Reply is a
    ''' pipe-separated text delivered as WM_COPYDATA to the add-in's clsRecieveIpc window. Plan.pptx
    ''' is created before the DVCO, DVUC and DVVF replies, which name that path. Unload ends the
    ''' session.
    ''' </summary>
    Sub Run()
        Dim app As New PowerPoint.Application()
        Dim addIn As New GARRINIX.ThisAddIn()
        StartAddIn(addIn, app)
        Dim ribbon As New GARRINIX.RibbonCtrl()
        LoadRibbon(ribbon)
        Dim doc As PowerPoint.Presentation = app.Presentations.Add()
        Console.WriteLine("new " & doc.Name & ": " & State(ribbon))
        ClickAll(ribbon)
        Dim dir As String = Folder("PowerPoint")
        doc.SaveAs(IO.Path.Combine(dir, "Report.pptx"))
        Dim vault As String = IO.Path.Combine(dir, "Vault", "Report.pptx")
        Reply(addIn.clsRecieveIpc, "DVSV|" & doc.FullName & "|" & vault & "|DV000001|1|SN")
        Console.WriteLine("saved as " & app.ActivePresentation.FullName & " " & IO.File.Exists(vault) & ": " & State(ribbon))
        ClickAll(ribbon)
        Reply(addIn.clsRecieveIpc, "DVCI|1|" & vault & "|SV")
        Console.WriteLine("checked in: " & State(ribbon))
        IO.File.WriteAllText(IO.Path.Combine(dir, "Plan.pptx"), "plan")
        Reply(addIn.clsRecieveIpc, "DVCO|1|" & IO.Path.Combine(dir, "Plan.pptx") & "|DV000002|0||NEW")
        Console.WriteLine("checked out " & app.ActivePresentation.Name & ", open " & app.Presentations.Count & ": " & State(ribbon))
        Reply(addIn.clsRecieveIpc, "DVUC|1|" & IO.Path.Combine(dir, "Plan.pptx"))
        Console.WriteLine("undo check-out: " & State(ribbon))
        Reply(addIn.clsRecieveIpc, "DVVF|1|" & IO.Path.Combine(dir, "Plan.pptx") & "|DV000002|NEW")
        Console.WriteLine("viewing " & app.ActivePresentation.Name & ": " & State(ribbon))
        OfficeStandIn.VstoRuntime.Unload(addIn)
    End Sub
End Module
