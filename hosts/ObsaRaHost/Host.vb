Imports System.Reflection
Imports Extensibility
Imports Office = Microsoft.Office.Core
Imports Outlook = Microsoft.Office.Interop.Outlook

' Office's part for the COM add-in ObsaRa.Connect: the application connects it (OnConnection,
' OnStartupComplete), its command bars are shown and their buttons clicked; in Outlook a mail with
' an attachment is opened so the add-in adds its inspector menu. Prompts are answered "No" (there
' is no client to start here) and printed. At the end Office disconnects it.
Public Module Host
    Public Sub Main(ByVal args() As String)
        ' The timer polls every 200 ms for modal forms and is started before OnConnection, so
        ' prompts raised while connecting or clicking are answered too.
        Dim watch As New Timer With {.Interval = 200}
        AddHandler watch.Tick, AddressOf AnswerDialogs
        watch.Start()
        ' With no argument Outlook is the host, and any unrecognised name also falls through to
        ' Outlook via Case Else.
        Dim which As String = If(args.Length > 0, args(0), "Outlook")
        Dim app As Object
        Select Case which
            Case "Word" : app = New Microsoft.Office.Interop.Word.Application() : app.Documents.Add()
            Case "Excel" : app = New Microsoft.Office.Interop.Excel.Application() : app.Workbooks.Add()
            Case "PowerPoint" : app = New Microsoft.Office.Interop.PowerPoint.Application() : app.Presentations.Add()
            Case Else : app = New Outlook.Application() : app.Explorer = New Outlook.Explorer()
        End Select
        Dim connect As New ObsaRa.Connect()
        ' The same empty custom array is passed to every connect call.
        Dim custom As Array = New Object() {}
        connect.OnConnection(app, ext_ConnectMode.ext_cm_Startup, Nothing, custom)
        connect.OnStartupComplete(custom)
        Console.WriteLine("connected ObsaRa.Connect to " & app.Name)
        Dim bars As Office.CommandBars
        ' For Outlook, Show runs twice: first on the explorer's bars, then on the inspector's bars
        ' once the mail is open.
        If which <> "Outlook" Then
            bars = app.CommandBars
        Else
            bars = app.Explorer.CommandBars
            Dim mail As New Outlook.MailItem With {.Subject = "Invoice 42", .Body = "Please find the invoice."}
            Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "invoice42.pdf")
            ' The file only has to exist for Attachments.Add; its content is a one-line PDF
            ' header.
            IO.File.WriteAllText(file, "%PDF-1.4")
            mail.Attachments.Add(file)
            app.Explorer.Select(mail)
            Show(bars)
            ' Opening the mail in an inspector lets the add-in add its inspector menu;
            ' ActiveInspector then returns that window's bars.
            app.Inspectors.Add(mail)
            bars = app.ActiveInspector().CommandBars
        End If
        Show(bars)
        ' OnBeginShutdown comes before OnDisconnection, matching the order Office uses.
        connect.OnBeginShutdown(custom)
        connect.OnDisconnection(ext_DisconnectMode.ext_dm_HostShutdown, custom)
        watch.Stop()
    End Sub

    ' Prints each bar's add-in controls and clicks the enabled buttons.
    Sub Show(ByVal bars As Office.CommandBars)
        For Each bar As Office.CommandBar In bars
            For Each c As Office.CommandBarControl In bar.Controls
                Show(bar.Name, c)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Popups are walked recursively, extending the path; a "Save" control inside popup "ObsaRa" on
    ''' bar "Standard" prints "Standard / ObsaRa: Save (click)".
    ''' </summary>
    Sub Show(ByVal where As String, ByVal c As Office.CommandBarControl)
        If TypeOf c Is Office.CommandBarPopup Then
            For Each inner As Office.CommandBarControl In CType(c, Office.CommandBarPopup).Controls
                Show(where & " / " & c.Caption, inner)
            Next
        ElseIf c.Tag <> "" Then
            Console.WriteLine(where & ": " & c.Caption & If(c.Enabled, " (click)", " (disabled)"))
            ' Execute is called whether or not the control is enabled; the label only reports its
            ' state.
            c.Execute()
        End If
    End Sub

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        ' OpenForms is copied with ToList because setting DialogResult closes forms while the loop
        ' runs.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal Then
                ' The prompt text is taken from the form's non-public string fields, read by
                ' reflection, dropping empty ones.
                Dim said = f.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) CStr(x.GetValue(f))).Where(Function(s) Not String.IsNullOrEmpty(s))
                ' The texts are joined and cut at the first line feed, so each prompt prints on
                ' one line.
                Console.WriteLine("  prompt [" & f.Text & "] " & String.Join(" | ", said).Split(ChrW(10))(0) & " -> No")
                f.DialogResult = DialogResult.No
            End If
        Next
    End Sub
End Module
