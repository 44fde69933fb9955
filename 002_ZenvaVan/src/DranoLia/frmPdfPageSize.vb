' Lets the user choose a PDF page size, either from a fixed list of named paper sizes or as a
' custom height and width in two spin editors. A group control switches between these modes by
' enabling one input and disabling the other, and OK or Cancel sets the dialog result.
Namespace DranoLia
Public Class frmPdfPageSize

    Private Sub frmPageSize_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbpapersize.Properties.Items.Add("Paper US Letter 8.5"" X 11""")
        cmbpapersize.Properties.Items.Add("Paper US Legal 8.5"" X 14""")
        cmbpapersize.Properties.Items.Add("Paper US Ledger 11"" X 17""")
        cmbpapersize.Properties.Items.Add("Paper US Executive 7.5"" X 10""")
        cmbpapersize.Properties.Items.Add("Paper A4 Letter 8.27"" X 11.69""")
        cmbpapersize.Properties.Items.Add("Paper B5 Letter 7.17"" X 10.12""")
        cmbpapersize.Properties.Items.Add("Paper A5 5.83"" X 8.27""")
        cmbpapersize.Properties.Items.Add("Paper C 17"" X 22""")
        ' Index 0 is the mode in which the handler below enables the paper list and disables the
        ' height and width editors.
        grpPagesize.SelectedIndex = 0
        cmbpapersize.SelectedIndex = 0
    End Sub

    Private Sub grpPagesize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grpPagesize.SelectedIndexChanged
        ' Any index other than 0 means custom dimensions, so the list and the spin editors are
        ' never enabled together.
        If grpPagesize.SelectedIndex = 0 Then
            cmbpapersize.Enabled = True
            spnht.Enabled = False
            spnwd.Enabled = False
        Else
            cmbpapersize.Enabled = False
            spnht.Enabled = True
            spnwd.Enabled = True
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' On a form shown with ShowDialog, setting DialogResult closes it and returns this value
        ' to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
End Namespace
