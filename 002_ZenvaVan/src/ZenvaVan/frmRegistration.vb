' A registration dialog that closes itself with one of two results, Yes for activation or OK for
' continuing, which the caller tells apart. A third button opens the key page in the default
' browser.
Imports GalbeRio.ModMain
Imports DevExpress.XtraEditors

Namespace ZenvaVan
Public Class frmRegistration

    Private Sub frmRegistration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call MainModule.LoadApplicationIcon(Me)
        Me.Text = CStr(GalbeRio.ModMain.strDVTitleClient)
    End Sub

    Private Sub btnGetkey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetkey.Click
        Try
            ' Any exception from launching the browser is caught, and the user sees an information
            ' message instead.
            Process.Start("http://www.vendor.example/redir/get_activ_key.php")
        Catch ex As Exception
            XtraMessageBox.Show(Me, "Activation server cannot be reached .Please check the internet connection and try again", CStr(GalbeRio.ModMain.strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub cmdActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActivate.Click
        ' Setting DialogResult on a modally shown form closes it and returns this value to the
        ' caller.
        Me.DialogResult = DialogResult.Yes
    End Sub

    Private Sub cmdContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinue.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub
End Class
End Namespace
