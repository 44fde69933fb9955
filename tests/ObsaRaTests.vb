Imports Xunit
Imports Extensibility
Imports Office = Microsoft.Office.Core
Imports Outlook = Microsoft.Office.Interop.Outlook

Public Class ObsaRaTests
    ' Outlook connects the COM add-in: it adds its "&ZenvaVan" menu to the explorer's File menu and
    ' Standard toolbar (Save Items / Save Attachments, on while items are selected in the
    ' explorer), and when a mail is opened, to the inspector's File menu (Save Item / Save
    ' Attachments, on).
    <Fact>
    Public Sub ConnectAddsTheZenvaVanMenusToOutlook()
        Dim app As New Outlook.Application()
        app.Explorer = New Outlook.Explorer()
        Dim connect As New ObsaRa.Connect()
        Dim custom As Array = New Object() {}
        connect.OnConnection(app, ext_ConnectMode.ext_cm_Startup, Nothing, custom)
        connect.OnStartupComplete(custom)

        Dim fileMenu As Office.CommandBarPopup = CType(app.Explorer.CommandBars.FindControl(Id:=30002), Office.CommandBarPopup)
        Assert.Equal("&ZenvaVan", fileMenu.Controls(1).Caption)
        Assert.Equal({"Save &Items-", "Save &Attachments-"}, Items(CType(fileMenu.Controls(1), Office.CommandBarPopup)))
        Assert.NotNull(app.Explorer.CommandBars("Standard").FindControl(Tag:="ZenvaVan Toolbar"))
        app.Explorer.Select(New Outlook.MailItem With {.Subject = "Order 7"})
        Assert.Equal({"Save &Items+", "Save &Attachments+"}, Items(CType(fileMenu.Controls(1), Office.CommandBarPopup)))

        app.Inspectors.Add(New Outlook.MailItem With {.Subject = "Invoice 42"})
        Dim inspectorMenu As Office.CommandBarPopup = CType(app.ActiveInspector().CommandBars.FindControl(Tag:="ZenvaVan_Inspector"), Office.CommandBarPopup)
        Assert.Equal({"Save &Item+", "Save &Attachments+"}, Items(inspectorMenu))
        connect.OnDisconnection(ext_DisconnectMode.ext_dm_HostShutdown, custom)
    End Sub

    Private Shared Function Items(ByVal popup As Office.CommandBarPopup) As String()
        Return popup.Controls.Cast(Of Office.CommandBarControl)().Select(Function(c) c.Caption & If(c.Enabled, "+", "-")).ToArray()
    End Function
End Class
