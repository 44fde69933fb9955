' Modal dialog shown when the PDF editor closes: it asks the user what to do next and returns OK
' or Cancel. The constructor words the prompt by whether the document changed. When it did not,
' the constructor drops the first radio option.
Imports DevExpress.XtraEditors
Imports GalbeRio.ModMain
Namespace ZenvaVan
Public Class frmPDFEditorClose
    Private Sub frmPDFEditorClose_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)

            Dim bm As Bitmap = SystemIcons.Question.ToBitmap
            bm.MakeTransparent(Color.Transparent)

            PictureEdit1.Image = bm
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' blnChanges picks the prompt text.
    ''' </summary>
    Sub New(ByVal blnChanges As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If blnChanges Then
            LabelControl1.Text = "You made changes to this document. What would you like to do?"
        Else
            LabelControl1.Text = "No changes were made to this document. What would you like to do?"
            ' Removing item 0 shifts every later option down one index, so any code that reads
            ' rdoOption by index sees different positions in the two cases.
            rdoOption.Properties.Items.Remove(rdoOption.Properties.Items(0))
        End If
        Me.Text = GalbeRio.ModMain.strDVTitleClient
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
End Namespace
