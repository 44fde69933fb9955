' Small "in progress" window that frmAdvSetting.visibility shows while a backup ("BACKUP") or
' a restore ("RESTORE") runs, and closes when it ends.
Public Class frmBackuRestoreProcessingImage
    Inherits Form

    Public Sub New(ByVal type As String)
        Text = strDVTitleServer
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.CenterScreen
        ControlBox = False
        ShowInTaskbar = False
        ClientSize = New Size(300, 70)
        Controls.Add(New Label With {.Text = If(type = "RESTORE", "Restore in progress, please wait...", "Backup in progress, please wait..."), _
                                     .Location = New Point(12, 10), .AutoSize = True})
        Controls.Add(New ProgressBar With {.Style = ProgressBarStyle.Marquee, .Location = New Point(12, 35), .Size = New Size(276, 20)})
    End Sub
End Class
