' Lists the files and folders (columns FileFolder, FileFolderPath) that the repository move in
' frmAdvSetting could not handle because their paths are too long.
Public Class frmErrorFileList
    Inherits Form

    Friend gdErrors As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, _
                                              .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

    Public Sub New(ByVal dtFiles As DataTable)
        Text = "Files not processed (path too long)"
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(560, 300)
        Dim btnClose As New Button With {.Text = "Close", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
        Controls.Add(gdErrors)
        Controls.Add(btnClose)
        CancelButton = btnClose
        gdErrors.DataSource = dtFiles
        LoadApplicationIcon(Me)
    End Sub
End Class
