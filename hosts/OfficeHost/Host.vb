Imports System.Reflection
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.VisualStudio.Tools.Office

' Office's part for a VSTO add-in: start it through its entry point with the application object,
' load its ribbons, click their buttons, deliver the client's WM_COPYDATA replies to its receiver
' window, shut it down. Modal prompts the add-in shows are answered "No" (there is no client to
' start here) and printed.
Public Module Host

    Public Sub Main(ByVal args() As String)
        Dim watch As New Timer With {.Interval = 200}
        AddHandler watch.Tick, AddressOf AnswerDialogs
        watch.Start()
        Select Case If(args.Length > 0, args(0), "")
            Case "Word" : WordHost.Run()
            Case "Excel" : ExcelHost.Run()
            Case "PowerPoint" : PowerPointHost.Run()
            Case "Outlook" : OutlookHost.Run()
            Case Else : Console.WriteLine("usage: OfficeHost Word|Excel|PowerPoint|Outlook") : Environment.ExitCode = 2
        End Select
        watch.Stop()
    End Sub

    Public Sub StartAddIn(ByVal addIn As IOfficeEntryPoint, ByVal app As Object)
        OfficeStandIn.VstoRuntime.Load(addIn, app)
        Console.WriteLine("loaded add-in " & addIn.GetType().FullName & " into " & CallByName(app, "Name", CallType.Get))
    End Sub

    Public Sub LoadRibbon(ByVal ribbon As OfficeRibbon)
        ribbon.OnLoad()
        For Each t As RibbonTab In ribbon.Tabs
            For Each g As RibbonGroup In t.Groups
                Console.WriteLine("ribbon " & ribbon.Name & " / " & t.Label & " / " & g.Label & ": " & String.Join(", ", g.Items.Select(Function(c) c.Label)))
            Next
        Next
    End Sub

    Public Function State(ByVal ribbon As OfficeRibbon) As String
        Return String.Join(" ", ribbon.Buttons.Select(Function(b) b.Name & If(b.Enabled, "+", "-")))
    End Function

    Public Sub ClickAll(ByVal ribbon As OfficeRibbon)
        For Each b As RibbonButton In ribbon.Buttons.ToList()
            If b.Enabled Then
                Console.WriteLine("click " & b.Label)
                b.PerformClick()
            End If
        Next
    End Sub

    ' The client's reply as Windows delivers it: WM_COPYDATA to the add-in's receiver window.
    Public Sub Reply(ByVal receiver As NativeWindow, ByVal text As String)
        Console.WriteLine("client replies " & text)
        OfficeStandIn.WindowMessages.SendCopyData(receiver, text)
    End Sub

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal Then
                Dim said = f.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) CStr(x.GetValue(f))).Where(Function(s) Not String.IsNullOrEmpty(s))
                Console.WriteLine("  prompt [" & f.Text & "] " & String.Join(" | ", said).Split(ChrW(10))(0) & " -> No")
                f.DialogResult = DialogResult.No
            End If
        Next
    End Sub

    Public Function Folder(ByVal name As String) As String
        Dim d As String = IO.Path.Combine(IO.Path.GetTempPath(), "OfficeHost", name)
        IO.Directory.CreateDirectory(d)
        Return d
    End Function
End Module
