' A page-size dialog that offers either a list of named paper sizes or custom height and width
' spinners. A radio group decides which of the two inputs is enabled. The OK and Cancel buttons
' set the dialog result, leaving the choice in the controls.
Imports DevExpress.XtraEditors.Controls
Imports GalbeRio.ModMain

Namespace ZenvaVan
Public Class frmPdfPageSize

    Private Sub frmPageSize_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' Doubled quotes in these literals produce inch marks. Index 0 (US Letter) is the
            ' default selection below.
            cmbpapersize.Properties.Items.Add("Paper US Letter 8.5"" X 11""")
            cmbpapersize.Properties.Items.Add("Paper US Legal 8.5"" X 14""")
            cmbpapersize.Properties.Items.Add("Paper US Ledger 11"" X 17""")
            cmbpapersize.Properties.Items.Add("Paper US Executive 7.5"" X 10""")
            cmbpapersize.Properties.Items.Add("Paper A4 Letter 8.27"" X 11.69""")
            cmbpapersize.Properties.Items.Add("Paper B5 Letter 7.17"" X 10.12""")
            cmbpapersize.Properties.Items.Add("Paper A5 5.83"" X 8.27""")
            cmbpapersize.Properties.Items.Add("Paper C 17"" X 22""")
            ' Changing this index runs grpPagesize_SelectedIndexChanged, which sets the starting
            ' enabled state of the inputs.
            grpPagesize.SelectedIndex = 0
            cmbpapersize.SelectedIndex = 0
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub grpPagesize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grpPagesize.SelectedIndexChanged
        Try
            ' Index 0 means a named paper size; any other index means custom dimensions, so the
            ' spinners are enabled instead.
            If grpPagesize.SelectedIndex = 0 Then
                cmbpapersize.Enabled = True
                spnht.Enabled = False
                spnwd.Enabled = False
            Else
                cmbpapersize.Enabled = False
                spnht.Enabled = True
                spnwd.Enabled = True
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' On a form shown with ShowDialog, setting DialogResult also closes it.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
End Namespace
