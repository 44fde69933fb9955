Imports DevExpress.XtraEditors
Imports GalbeRio.ModMain
Namespace ZenvaVan
Public Class frmCheckoutAddins
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            ' Setting DialogResult closes a modal dialog; rdoOption index 0 is the current file, 1
            ' another file.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            ' Any exception raised while closing is written to the log as full text, including the
            ' stack trace.
            WriteLog(ex.ToString)
            ' The message box appears only when show_error is set, so otherwise the user sees
            ' nothing.
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first, because it creates the designer controls such as cmdOk
    ''' that the handlers rely on.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmCheckoutAddins_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub
End Class
End Namespace
