Imports Excel = Microsoft.Office.Interop.Excel

' Excel loading TORRIVELExcel07: a new workbook, the ribbon's buttons, then the client's replies:
' saved into the vault as checked out (SN: the add-in sends the check-in), checked out, viewed,
' checked in.
Module ExcelHost
    ''' <summary>
    ''' Runs one scripted session through Host's helpers. StartAddIn hands the add-in the new
    ''' Excel.Application before LoadRibbon calls the ribbon's OnLoad, and only then is a workbook
    ''' added, so the first State line shows each ribbon button as its name plus "+" or "-" for a
    ''' fresh book. ClickAll presses only the buttons enabled at that moment: once before the save
    ''' and once after the DVSV reply. Each Reply sends a pipe-separated text as WM_COPYDATA to the
    ''' add-in's clsRecieveIpc window, and a State print follows it. Plan.xlsx is written before the
    ''' DVCO, DVUC and DVVF replies so that the file they name exists.
    ''' </summary>
    Sub Run()
        Dim app As New Excel.Application()
        Dim addIn As New TORRIVELExcel07.ThisAddIn()
        StartAddIn(addIn, app)
        Dim ribbon As New TORRIVELExcel07.RibbonCtrl()
        LoadRibbon(ribbon)
        Dim doc As Excel.Workbook = app.Workbooks.Add()
        Console.WriteLine("new " & doc.Name & ": " & State(ribbon))
        ClickAll(ribbon)
        Dim dir As String = Folder("Excel")
        doc.SaveAs(IO.Path.Combine(dir, "Report.xlsx"))
        Dim vault As String = IO.Path.Combine(dir, "Vault", "Report.xlsx")
        Reply(addIn.clsRecieveIpc, "DVSV|" & doc.FullName & "|" & vault & "|DV000001|1|SN")
        Console.WriteLine("saved as " & app.ActiveWorkbook.FullName & " " & IO.File.Exists(vault) & ": " & State(ribbon))
        ClickAll(ribbon)
        Reply(addIn.clsRecieveIpc, "DVCI|1|" & vault & "|SV")
        Console.WriteLine("checked in: " & State(ribbon))
        IO.File.WriteAllText(IO.Path.Combine(dir, "Plan.xlsx"), "plan")
        Reply(addIn.clsRecieveIpc, "DVCO|1|" & IO.Path.Combine(dir, "Plan.xlsx") & "|DV000002|0||NEW")
        Console.WriteLine("checked out " & app.ActiveWorkbook.Name & ", open " & app.Workbooks.Count & ": " & State(ribbon))
        Reply(addIn.clsRecieveIpc, "DVUC|1|" & IO.Path.Combine(dir, "Plan.xlsx"))
        Console.WriteLine("undo check-out: " & State(ribbon))
        Reply(addIn.clsRecieveIpc, "DVVF|1|" & IO.Path.Combine(dir, "Plan.xlsx") & "|DV000002|NEW")
        Console.WriteLine("viewing " & app.ActiveWorkbook.Name & ": " & State(ribbon))
        OfficeStandIn.VstoRuntime.Unload(addIn)
    End Sub
End Module
