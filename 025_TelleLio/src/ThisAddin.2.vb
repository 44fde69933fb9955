' Outlook add-in startup: caches the host application, its MAPI namespace and the active explorer
' in fields; shutdown does nothing.
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Environment
Imports NorlaRelIPC.ExchangeHandler.Server
Imports Outlook = Microsoft.Office.Interop.Outlook

Partial Public Class ThisAddIn
    Private WithEvents apo As Outlook.Application
    Private nms As Outlook.NameSpace
    Private explorer As Outlook.Explorer

    Private Sub ThisAddIn_Startup() Handles Me.startup
#If DEBUG Then
        ' Debug builds only: prompts to attach a debugger before any startup work runs.
        Diagnostics.Debugger.Launch()
#End If

        apo = Me.Application
        nms = apo.GetNamespace("MAPI")
        explorer = apo.ActiveExplorer
    End Sub

    Private Sub ThisAddIn_shutdown() Handles Me.Shutdown

    End Sub
End Class
