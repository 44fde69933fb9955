Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Office = Microsoft.Office.Core

' Outlook loading TelleLio: the explorer's toolbar menu and right-click menus on a selected mail
' with an attachment, the read ribbon of the opened mail, the attachment menu, and the compose
' ribbon's "Attach Documents" with the client's reply adding the files from the vault.
Module OutlookHost
    Sub Run()
        Dim app As New Outlook.Application()
        app.Explorer = New Outlook.Explorer()
        Dim addIn As New TelleLio.ThisAddIn()
        StartAddIn(addIn, app)
        Dim dir As String = Folder("Outlook")
        IO.File.WriteAllText(IO.Path.Combine(dir, "invoice.pdf"), "%PDF-1.4")
        Dim mail As New Outlook.MailItem With {.Subject = "Invoice 42", .Body = "Please find the invoice."}
        mail.Attachments.Add(IO.Path.Combine(dir, "invoice.pdf"))
        app.Explorer.Select(mail)
        Click(app.Explorer.CommandBars("Standard"))
        Click(app.ShowItemContextMenu())
        app.CloseContextMenu(Outlook.OlContextMenu.olItemContextMenu)
        app.Inspectors.Add(mail)
        Dim read As New TelleLio.RibbonCtrlRead()
        LoadRibbon(read)
        Console.WriteLine("read ribbon: " & State(read))
        ClickAll(read)
        Click(app.ShowAttachmentContextMenu(New Outlook.AttachmentSelection(mail, mail.Attachments(1))))
        Dim draft As New Outlook.MailItem With {.Subject = "Draft"}
        app.Inspectors.Add(draft)
        Dim compose As New TelleLio.RibbonCtrl()
        LoadRibbon(compose)
        ClickAll(compose)
        Reply(addIn.clsRecieveIpc, "DVAF|1|" & dir & IO.Path.DirectorySeparatorChar & "|<invoice.pdf")
        Console.WriteLine("draft attachments: " & String.Join(", ", draft.Attachments.Cast(Of Outlook.Attachment)().Select(Function(a) a.FileName)))
        OfficeStandIn.VstoRuntime.Unload(addIn)
    End Sub

    ' Shows a command bar's menus and clicks each enabled button in them.
    Sub Click(ByVal bar As Office.CommandBar)
        For Each c As Office.CommandBarControl In bar.Controls
            If TypeOf c Is Office.CommandBarPopup Then
                Dim p As Office.CommandBarPopup = CType(c, Office.CommandBarPopup)
                Console.WriteLine(bar.Name & " menu " & p.Caption & ": " & String.Join(", ", p.Controls.Cast(Of Office.CommandBarControl)().Select(Function(b) b.Caption & If(b.Enabled, "+", "-"))))
                Click(p.CommandBar)
            ElseIf c.Enabled Then
                Console.WriteLine("click " & c.Caption)
                c.Execute()
            End If
        Next
    End Sub
End Module
