' Yes/no confirmation dialog: on load it applies the shared application icon and client title and
' shows the system question icon, and its two buttons hand OK or Cancel back through DialogResult.
Imports System.Windows.Forms
Namespace ZenvaVan
Public Class frmDelEmailAlertConfirm

    Private Sub frmDelEmailAlertConfirm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = GalbeRio.ModMain.strDVTitleClient

            Dim OI As Bitmap

            ' The stock question icon is turned into a bitmap so the picture control can show it.
            OI = System.Drawing.SystemIcons.Question.ToBitmap
            OI.MakeTransparent(Color.Transparent)
            PictureEdit1.Image = OI
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString())
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Setting DialogResult closes a modally shown form and returns this value to the
        ' ShowDialog caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
End Namespace
