''' <summary>
''' Shows the update log file read-only in a text box, lets the user copy it to the clipboard, and
''' closes with OK.
''' </summary>
Public Class frmErrorLog

    Private Sub frmErrorLog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call LoadApplicationIcon(Me)
        Me.Text = strDVTitleServer & " - Update Log"

        ' If the log is missing, the text box keeps whatever text it was designed with.
        If IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Melranex\Update_Log.log") = True Then
            Dim objFile As New IO.StreamReader(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Melranex\Update_Log.log")
            txtBody.Text = objFile.ReadToEnd
            objFile.Close()
        End If
    End Sub

    Private Sub cmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy.Click
        ' Clipboard.SetText rejects an empty string, so the copy is skipped when the log is blank.
        If txtBody.Text <> "" Then
            Windows.Forms.Clipboard.SetText(txtBody.Text)
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Setting DialogResult closes the form when it was opened with ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
