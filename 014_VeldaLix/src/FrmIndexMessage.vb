' Shown by frmDocsChange when the repository moves to a network location that Windows Search
' cannot index on this Windows version: OK turns indexing off, Cancel keeps the local location.
Public Class FrmIndexMessage
    Inherits Form

    Public Sub New()
        Text = strDVTitleServer
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False : MinimizeBox = False
        ClientSize = New Size(380, 120)
        Controls.Add(New Label With {.Text = "Windows Search cannot index a repository on a network location on this version of Windows." & vbCrLf & _
                                     "Full text search of the documents will be turned off. Do you want to continue?", _
                                     .Location = New Point(12, 12), .Size = New Size(356, 60)})
        Dim btnOk As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(200, 82)}
        Dim btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(285, 82)}
        Controls.AddRange(New Control() {btnOk, btnCancel})
        AcceptButton = btnOk : CancelButton = btnCancel
        LoadApplicationIcon(Me)
    End Sub
End Class
