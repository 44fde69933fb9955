' Shows a yes/no question dialog whose caption comes from strDVTitleClient and whose text joins
' two entries from MainModule.Message. The system question icon is shown beside the text. Each
' button sets DialogResult, which closes the form when it is shown modally and hands Yes or No
' back to the caller.
Imports GalbeRio.ModMain
Imports ZenvaVan.MainModule
Namespace ZenvaVan
Public Class frmTemplateMsgBox
    Private Sub frmTemplateMsgBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient
            ' The two message entries are separated by a blank line.
            lblMsg.Text = MainModule.Message("A216") & vbCrLf & vbCrLf & MainModule.Message("A216a")
            Dim questionBmp As Bitmap = System.Drawing.SystemIcons.Question.ToBitmap()
            questionBmp.MakeTransparent(Color.Transparent)
            PictureEdit1.Image = questionBmp
        Catch ex As Exception
            ' A failure here is logged and shown only when show_error is set, and the form still
            ' opens.
            WriteLogServer(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub cmdYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYes.Click
        Me.DialogResult = Windows.Forms.DialogResult.Yes
    End Sub
    Private Sub cmdNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNo.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub
End Class
End Namespace
