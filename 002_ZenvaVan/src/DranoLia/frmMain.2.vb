Imports System.IO
Imports System.Drawing.Drawing2D

Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Win32 WM_QUERYENDSESSION is message 0x0011 (17), which Windows sends before a logoff or
    ''' shutdown. The value must stay 17 to match that message.
    ''' </summary>
    Private Shared WM_QUERYENDSESSION As Integer = 17

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when no designer component was registered on it, so the check
        ' avoids a NullReferenceException. Managed children are released only on the explicit
        ' Dispose path, not from the finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the window handle is released even when disposing
        ' is False.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
